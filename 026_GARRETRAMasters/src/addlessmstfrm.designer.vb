<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class addlessmstfrm
    Inherits System.Windows.Forms.Form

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
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(addlessmstfrm))
        Me.cmb_SourceVal = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkBox_makeeff = New System.Windows.Forms.CheckBox()
        Me.chkBox_PostInAC = New System.Windows.Forms.CheckBox()
        Me.nunEdt_Rate = New C1.Win.C1Input.C1NumericEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmb_ConnAc = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_Kind = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Remarks = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_CalKind = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescrptn = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.HlpProvdr = New System.Windows.Forms.HelpProvider()
        Me.cmbRndMode = New System.Windows.Forms.ComboBox()
        Me.cmbDescml = New System.Windows.Forms.ComboBox()
        Me.btn_ItemSave = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.pnl_Process = New System.Windows.Forms.Panel()
        Me.lbl_ProText = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.gpbx_Filter = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.nunEdt_Rate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Process.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.gpbx_Filter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbx_Filter.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmb_SourceVal
        '
        Me.cmb_SourceVal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SourceVal.FormattingEnabled = True
        Me.HlpProvdr.SetHelpNavigator(Me.cmb_SourceVal, System.Windows.Forms.HelpNavigator.Topic)
        Me.HlpProvdr.SetHelpString(Me.cmb_SourceVal, "Calculate from which value")
        Me.cmb_SourceVal.Location = New System.Drawing.Point(364, 115)
        Me.cmb_SourceVal.Name = "cmb_SourceVal"
        Me.HlpProvdr.SetShowHelp(Me.cmb_SourceVal, True)
        Me.cmb_SourceVal.Size = New System.Drawing.Size(119, 26)
        Me.cmb_SourceVal.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(273, 118)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 18)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Source Value:"
        '
        'chkBox_makeeff
        '
        Me.chkBox_makeeff.AutoSize = True
        Me.chkBox_makeeff.Checked = True
        Me.chkBox_makeeff.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HlpProvdr.SetHelpNavigator(Me.chkBox_makeeff, System.Windows.Forms.HelpNavigator.Topic)
        Me.HlpProvdr.SetHelpString(Me.chkBox_makeeff, "Enables/Disables the calculation of this Add/Less output with Bill Amount")
        Me.chkBox_makeeff.Location = New System.Drawing.Point(98, 220)
        Me.chkBox_makeeff.Name = "chkBox_makeeff"
        Me.HlpProvdr.SetShowHelp(Me.chkBox_makeeff, True)
        Me.chkBox_makeeff.Size = New System.Drawing.Size(305, 22)
        Me.chkBox_makeeff.TabIndex = 10
        Me.chkBox_makeeff.Text = "Calculate Add/Less output with &Bill Amount"
        Me.chkBox_makeeff.UseVisualStyleBackColor = True
        '
        'chkBox_PostInAC
        '
        Me.chkBox_PostInAC.AutoSize = True
        Me.HlpProvdr.SetHelpNavigator(Me.chkBox_PostInAC, System.Windows.Forms.HelpNavigator.Topic)
        Me.HlpProvdr.SetHelpString(Me.chkBox_PostInAC, "Enables/Disables the posting of this Add/Less output to Connecting Account")
        Me.chkBox_PostInAC.Location = New System.Drawing.Point(98, 196)
        Me.chkBox_PostInAC.Name = "chkBox_PostInAC"
        Me.HlpProvdr.SetShowHelp(Me.chkBox_PostInAC, True)
        Me.chkBox_PostInAC.Size = New System.Drawing.Size(370, 22)
        Me.chkBox_PostInAC.TabIndex = 9
        Me.chkBox_PostInAC.Text = "Enable Account &Posting while Sale/Purchase Bill entry"
        Me.chkBox_PostInAC.UseVisualStyleBackColor = True
        '
        'nunEdt_Rate
        '
        Me.nunEdt_Rate.DisplayFormat.CustomFormat = "####0.000"
        Me.nunEdt_Rate.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.nunEdt_Rate.DisplayFormat.Inherit = CType(216, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.nunEdt_Rate.EditFormat.CustomFormat = "####0.000"
        Me.nunEdt_Rate.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.nunEdt_Rate.EditFormat.Inherit = CType(216, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.HlpProvdr.SetHelpNavigator(Me.nunEdt_Rate, System.Windows.Forms.HelpNavigator.Topic)
        Me.HlpProvdr.SetHelpString(Me.nunEdt_Rate, "Rate of referred Add/Less Description")
        Me.nunEdt_Rate.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.nunEdt_Rate.Location = New System.Drawing.Point(98, 112)
        Me.nunEdt_Rate.Name = "nunEdt_Rate"
        Me.nunEdt_Rate.NullText = "0"
        Me.HlpProvdr.SetShowHelp(Me.nunEdt_Rate, True)
        Me.nunEdt_Rate.Size = New System.Drawing.Size(120, 24)
        Me.nunEdt_Rate.TabIndex = 4
        Me.nunEdt_Rate.Tag = Nothing
        Me.nunEdt_Rate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nunEdt_Rate.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 115)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Amount/Rate:"
        '
        'cmb_ConnAc
        '
        Me.cmb_ConnAc.FormattingEnabled = True
        Me.HlpProvdr.SetHelpNavigator(Me.cmb_ConnAc, System.Windows.Forms.HelpNavigator.Topic)
        Me.HlpProvdr.SetHelpString(Me.cmb_ConnAc, "An account reference, while posting of this Add/Less Description connecting to. " & _
        " [Press F5 tp Refresh Account List]")
        Me.cmb_ConnAc.Location = New System.Drawing.Point(98, 168)
        Me.cmb_ConnAc.Name = "cmb_ConnAc"
        Me.HlpProvdr.SetShowHelp(Me.cmb_ConnAc, True)
        Me.cmb_ConnAc.Size = New System.Drawing.Size(385, 26)
        Me.cmb_ConnAc.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 171)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 18)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Account:"
        '
        'cmb_Kind
        '
        Me.cmb_Kind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Kind.FormattingEnabled = True
        Me.HlpProvdr.SetHelpNavigator(Me.cmb_Kind, System.Windows.Forms.HelpNavigator.Topic)
        Me.HlpProvdr.SetHelpString(Me.cmb_Kind, "")
        Me.cmb_Kind.Items.AddRange(New Object() {"ADD", "LESS", "TDS", "RGB", "RGP", "VAT", "CST", "EXCESS", "EXCISE", "HEDUC", "EDUC", "STAX", "INTEREST", "ADVANCE", "VAN", "COM", "IGST", "SGST", "CGST", "GCESS", "KFCES", "BROK", "TCS", "BOXLESS"})
        Me.cmb_Kind.Location = New System.Drawing.Point(98, 83)
        Me.cmb_Kind.Name = "cmb_Kind"
        Me.HlpProvdr.SetShowHelp(Me.cmb_Kind, True)
        Me.cmb_Kind.Size = New System.Drawing.Size(119, 26)
        Me.cmb_Kind.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Behavior:"
        '
        'txt_Remarks
        '
        Me.HlpProvdr.SetHelpNavigator(Me.txt_Remarks, System.Windows.Forms.HelpNavigator.Topic)
        Me.HlpProvdr.SetHelpString(Me.txt_Remarks, "Remark of this Add/Less Description")
        Me.txt_Remarks.Location = New System.Drawing.Point(98, 54)
        Me.txt_Remarks.MaxLength = 30
        Me.txt_Remarks.Name = "txt_Remarks"
        Me.HlpProvdr.SetShowHelp(Me.txt_Remarks, True)
        Me.txt_Remarks.Size = New System.Drawing.Size(385, 26)
        Me.txt_Remarks.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 57)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 18)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Remarks:"
        '
        'cmb_CalKind
        '
        Me.cmb_CalKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CalKind.FormattingEnabled = True
        Me.HlpProvdr.SetHelpNavigator(Me.cmb_CalKind, System.Windows.Forms.HelpNavigator.Topic)
        Me.HlpProvdr.SetHelpString(Me.cmb_CalKind, "Which value of Rate/Amount should find out and calculate with Calculate On refere" & _
        "nce")
        Me.cmb_CalKind.Items.AddRange(New Object() {"Default", "Percentage"})
        Me.cmb_CalKind.Location = New System.Drawing.Point(364, 86)
        Me.cmb_CalKind.Name = "cmb_CalKind"
        Me.HlpProvdr.SetShowHelp(Me.cmb_CalKind, True)
        Me.cmb_CalKind.Size = New System.Drawing.Size(119, 26)
        Me.cmb_CalKind.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(305, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 18)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "OutPut:"
        '
        'txtDescrptn
        '
        Me.txtDescrptn.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.HlpProvdr.SetHelpNavigator(Me.txtDescrptn, System.Windows.Forms.HelpNavigator.Topic)
        Me.HlpProvdr.SetHelpString(Me.txtDescrptn, "Description of Add/Less (Ex. Discount, Transportation, etc.)")
        Me.txtDescrptn.Location = New System.Drawing.Point(98, 25)
        Me.txtDescrptn.MaxLength = 35
        Me.txtDescrptn.Name = "txtDescrptn"
        Me.HlpProvdr.SetShowHelp(Me.txtDescrptn, True)
        Me.txtDescrptn.Size = New System.Drawing.Size(385, 26)
        Me.txtDescrptn.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Description:"
        '
        'ErrProvdr
        '
        Me.ErrProvdr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrProvdr.ContainerControl = Me
        '
        'cmbRndMode
        '
        Me.cmbRndMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRndMode.FormattingEnabled = True
        Me.HlpProvdr.SetHelpNavigator(Me.cmbRndMode, System.Windows.Forms.HelpNavigator.Index)
        Me.HlpProvdr.SetHelpString(Me.cmbRndMode, "")
        Me.cmbRndMode.Items.AddRange(New Object() {"None", "Round-Off", "Round-Up"})
        Me.cmbRndMode.Location = New System.Drawing.Point(98, 140)
        Me.cmbRndMode.Name = "cmbRndMode"
        Me.HlpProvdr.SetShowHelp(Me.cmbRndMode, True)
        Me.cmbRndMode.Size = New System.Drawing.Size(119, 26)
        Me.cmbRndMode.TabIndex = 6
        '
        'cmbDescml
        '
        Me.cmbDescml.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDescml.FormattingEnabled = True
        Me.HlpProvdr.SetHelpNavigator(Me.cmbDescml, System.Windows.Forms.HelpNavigator.Index)
        Me.HlpProvdr.SetHelpString(Me.cmbDescml, "")
        Me.cmbDescml.Items.AddRange(New Object() {"0", "1", "2", "3"})
        Me.cmbDescml.Location = New System.Drawing.Point(364, 140)
        Me.cmbDescml.Name = "cmbDescml"
        Me.HlpProvdr.SetShowHelp(Me.cmbDescml, True)
        Me.cmbDescml.Size = New System.Drawing.Size(119, 26)
        Me.cmbDescml.TabIndex = 7
        '
        'btn_ItemSave
        '
        Me.btn_ItemSave.Location = New System.Drawing.Point(251, 254)
        Me.btn_ItemSave.Name = "btn_ItemSave"
        Me.btn_ItemSave.Size = New System.Drawing.Size(120, 30)
        Me.btn_ItemSave.TabIndex = 1
        Me.btn_ItemSave.Text = "&Save [Ctrl+S]"
        Me.btn_ItemSave.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(377, 254)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(120, 30)
        Me.btn_Close.TabIndex = 2
        Me.btn_Close.Text = "&Close [F9]"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'pnl_Process
        '
        Me.pnl_Process.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Process.Controls.Add(Me.lbl_ProText)
        Me.pnl_Process.Controls.Add(Me.PictureBox1)
        Me.pnl_Process.Location = New System.Drawing.Point(4, 248)
        Me.pnl_Process.Name = "pnl_Process"
        Me.pnl_Process.Size = New System.Drawing.Size(238, 41)
        Me.pnl_Process.TabIndex = 3
        '
        'lbl_ProText
        '
        Me.lbl_ProText.AutoSize = True
        Me.lbl_ProText.Location = New System.Drawing.Point(48, 16)
        Me.lbl_ProText.Name = "lbl_ProText"
        Me.lbl_ProText.Size = New System.Drawing.Size(49, 18)
        Me.lbl_ProText.TabIndex = 1
        Me.lbl_ProText.Text = "Label8"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.GARRETRA.Masters.My.Resources.Resources.i_animated_loading_32_2
        Me.PictureBox1.Location = New System.Drawing.Point(3, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.gpbx_Filter)
        Me.UltraGroupBox1.Controls.Add(Me.pnl_Process)
        Me.UltraGroupBox1.Controls.Add(Me.btn_ItemSave)
        Me.UltraGroupBox1.Controls.Add(Me.btn_Close)
        Me.UltraGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(501, 292)
        Me.UltraGroupBox1.TabIndex = 4
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'gpbx_Filter
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Me.gpbx_Filter.Appearance = Appearance5
        Me.gpbx_Filter.BorderStyle = CType(13, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.BackColor2 = System.Drawing.Color.Transparent
        Appearance6.BorderColor = System.Drawing.Color.LightSkyBlue
        Me.gpbx_Filter.ContentAreaAppearance = Appearance6
        Me.gpbx_Filter.Controls.Add(Me.cmbDescml)
        Me.gpbx_Filter.Controls.Add(Me.Label9)
        Me.gpbx_Filter.Controls.Add(Me.cmbRndMode)
        Me.gpbx_Filter.Controls.Add(Me.Label5)
        Me.gpbx_Filter.Controls.Add(Me.cmb_SourceVal)
        Me.gpbx_Filter.Controls.Add(Me.Label8)
        Me.gpbx_Filter.Controls.Add(Me.Label1)
        Me.gpbx_Filter.Controls.Add(Me.chkBox_makeeff)
        Me.gpbx_Filter.Controls.Add(Me.txtDescrptn)
        Me.gpbx_Filter.Controls.Add(Me.chkBox_PostInAC)
        Me.gpbx_Filter.Controls.Add(Me.Label4)
        Me.gpbx_Filter.Controls.Add(Me.nunEdt_Rate)
        Me.gpbx_Filter.Controls.Add(Me.cmb_CalKind)
        Me.gpbx_Filter.Controls.Add(Me.Label2)
        Me.gpbx_Filter.Controls.Add(Me.Label6)
        Me.gpbx_Filter.Controls.Add(Me.cmb_ConnAc)
        Me.gpbx_Filter.Controls.Add(Me.txt_Remarks)
        Me.gpbx_Filter.Controls.Add(Me.Label7)
        Me.gpbx_Filter.Controls.Add(Me.Label3)
        Me.gpbx_Filter.Controls.Add(Me.cmb_Kind)
        Appearance7.BackColor = System.Drawing.Color.RoyalBlue
        Appearance7.BackColor2 = System.Drawing.Color.DodgerBlue
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance7.BorderColor = System.Drawing.Color.DodgerBlue
        Appearance7.FontData.BoldAsString = "True"
        Appearance7.ForeColor = System.Drawing.Color.White
        Me.gpbx_Filter.HeaderAppearance = Appearance7
        Me.gpbx_Filter.HeaderBorderStyle = CType(16, Infragistics.Win.UIElementBorderStyle)
        Me.gpbx_Filter.Location = New System.Drawing.Point(4, 4)
        Me.gpbx_Filter.Name = "gpbx_Filter"
        Me.gpbx_Filter.Size = New System.Drawing.Size(493, 243)
        Me.gpbx_Filter.TabIndex = 0
        Me.gpbx_Filter.Text = "Add/Less Descriptions"
        Me.gpbx_Filter.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(303, 143)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 18)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Decimal:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 18)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Round-Off:"
        '
        'addlessmstfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DodgerBlue
        Me.ClientSize = New System.Drawing.Size(501, 292)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "addlessmstfrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NewAddLessRef"
        CType(Me.nunEdt_Rate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Process.ResumeLayout(False)
        Me.pnl_Process.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.gpbx_Filter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbx_Filter.ResumeLayout(False)
        Me.gpbx_Filter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtDescrptn As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nunEdt_Rate As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Kind As System.Windows.Forms.ComboBox
    Friend WithEvents HlpProvdr As System.Windows.Forms.HelpProvider
    Friend WithEvents ErrProvdr As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmb_CalKind As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_ItemSave As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents txt_Remarks As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmb_ConnAc As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkBox_PostInAC As System.Windows.Forms.CheckBox
    Friend WithEvents chkBox_makeeff As System.Windows.Forms.CheckBox
    Friend WithEvents pnl_Process As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_ProText As System.Windows.Forms.Label
    Friend WithEvents cmb_SourceVal As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gpbx_Filter As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbRndMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbDescml As System.Windows.Forms.ComboBox
End Class
