<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class XtraStatement1A
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraStatement1A))
        TXT_DT_FROM = New DevExpress.XtraEditors.DateEdit()
        LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        RB_REPO_TYPE = New DevExpress.XtraEditors.RadioGroup()
        TS_INC_SERVCE1A = New DevExpress.XtraEditors.ToggleSwitch()
        LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        PBAR_CTRL = New DevExpress.XtraEditors.ProgressBarControl()
        LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        TXT_DT_TO = New DevExpress.XtraEditors.DateEdit()
        BTN_GENERATE = New DevExpress.XtraEditors.SimpleButton()
        BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        CHK_CMB_JOBMENU = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        TS_HNSWINW = New DevExpress.XtraEditors.ToggleSwitch()
        CType(TXT_DT_FROM.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(TXT_DT_FROM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        PanelControl1.SuspendLayout()
        CType(RB_REPO_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(TS_INC_SERVCE1A.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PBAR_CTRL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(TXT_DT_TO.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(TXT_DT_TO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(CHK_CMB_JOBMENU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(TS_HNSWINW.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' TXT_DT_FROM
        ' 
        resources.ApplyResources(TXT_DT_FROM, "TXT_DT_FROM")
        TXT_DT_FROM.EnterMoveNextControl = True
        TXT_DT_FROM.Name = "TXT_DT_FROM"
        TXT_DT_FROM.Properties.AllowMouseWheel = False
        TXT_DT_FROM.Properties.Appearance.Font = CType(resources.GetObject("TXT_DT_FROM.Properties.Appearance.Font"), Drawing.Font)
        TXT_DT_FROM.Properties.Appearance.Options.UseFont = True
        TXT_DT_FROM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("TXT_DT_FROM.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        TXT_DT_FROM.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("TXT_DT_FROM.Properties.CalendarTimeProperties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        TXT_DT_FROM.Properties.Mask.MaskType = CType(resources.GetObject("TXT_DT_FROM.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        TXT_DT_FROM.Properties.Mask.UseMaskAsDisplayFormat = CBool(resources.GetObject("TXT_DT_FROM.Properties.Mask.UseMaskAsDisplayFormat"))
        TXT_DT_FROM.Properties.TodayDate = New Date(2020, 7, 17, 1, 51, 5, 0)
        ' 
        ' LabelControl1
        ' 
        LabelControl1.Appearance.Font = CType(resources.GetObject("LabelControl1.Appearance.Font"), Drawing.Font)
        LabelControl1.Appearance.Options.UseFont = True
        resources.ApplyResources(LabelControl1, "LabelControl1")
        LabelControl1.Name = "LabelControl1"
        ' 
        ' PanelControl1
        ' 
        PanelControl1.Controls.Add(LabelControl4)
        PanelControl1.Controls.Add(TS_HNSWINW)
        PanelControl1.Controls.Add(CHK_CMB_JOBMENU)
        PanelControl1.Controls.Add(LabelControl6)
        PanelControl1.Controls.Add(LabelControl5)
        PanelControl1.Controls.Add(RB_REPO_TYPE)
        PanelControl1.Controls.Add(TS_INC_SERVCE1A)
        PanelControl1.Controls.Add(LBL_MSG)
        PanelControl1.Controls.Add(PBAR_CTRL)
        PanelControl1.Controls.Add(LabelControl3)
        PanelControl1.Controls.Add(LabelControl2)
        PanelControl1.Controls.Add(TXT_DT_TO)
        PanelControl1.Controls.Add(TXT_DT_FROM)
        PanelControl1.Controls.Add(LabelControl1)
        resources.ApplyResources(PanelControl1, "PanelControl1")
        PanelControl1.Name = "PanelControl1"
        ' 
        ' LabelControl5
        ' 
        LabelControl5.Appearance.Font = CType(resources.GetObject("LabelControl5.Appearance.Font"), Drawing.Font)
        LabelControl5.Appearance.Options.UseFont = True
        resources.ApplyResources(LabelControl5, "LabelControl5")
        LabelControl5.Name = "LabelControl5"
        ' 
        ' RB_REPO_TYPE
        ' 
        resources.ApplyResources(RB_REPO_TYPE, "RB_REPO_TYPE")
        RB_REPO_TYPE.EnterMoveNextControl = True
        RB_REPO_TYPE.Name = "RB_REPO_TYPE"
        RB_REPO_TYPE.Properties.Appearance.BackColor = Drawing.Color.Transparent
        RB_REPO_TYPE.Properties.Appearance.Font = CType(resources.GetObject("RB_REPO_TYPE.Properties.Appearance.Font"), Drawing.Font)
        RB_REPO_TYPE.Properties.Appearance.Options.UseBackColor = True
        RB_REPO_TYPE.Properties.Appearance.Options.UseFont = True
        RB_REPO_TYPE.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        RB_REPO_TYPE.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("RB_REPO_TYPE.Properties.Items"), Object), resources.GetString("RB_REPO_TYPE.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("RB_REPO_TYPE.Properties.Items2"), Object), resources.GetString("RB_REPO_TYPE.Properties.Items3"))})
        ' 
        ' TS_INC_SERVCE1A
        ' 
        TS_INC_SERVCE1A.EnterMoveNextControl = True
        resources.ApplyResources(TS_INC_SERVCE1A, "TS_INC_SERVCE1A")
        TS_INC_SERVCE1A.Name = "TS_INC_SERVCE1A"
        TS_INC_SERVCE1A.Properties.Appearance.Font = CType(resources.GetObject("TS_INC_SERVCE1A.Properties.Appearance.Font"), Drawing.Font)
        TS_INC_SERVCE1A.Properties.Appearance.Options.UseFont = True
        TS_INC_SERVCE1A.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        TS_INC_SERVCE1A.Properties.GlyphAlignment = CType(resources.GetObject("TS_INC_SERVCE1A.Properties.GlyphAlignment"), DevExpress.Utils.HorzAlignment)
        TS_INC_SERVCE1A.Properties.OffText = resources.GetString("TS_INC_SERVCE1A.Properties.OffText")
        TS_INC_SERVCE1A.Properties.OnText = resources.GetString("TS_INC_SERVCE1A.Properties.OnText")
        ' 
        ' LBL_MSG
        ' 
        LBL_MSG.Appearance.Font = CType(resources.GetObject("LBL_MSG.Appearance.Font"), Drawing.Font)
        LBL_MSG.Appearance.Options.UseFont = True
        resources.ApplyResources(LBL_MSG, "LBL_MSG")
        LBL_MSG.Name = "LBL_MSG"
        ' 
        ' PBAR_CTRL
        ' 
        resources.ApplyResources(PBAR_CTRL, "PBAR_CTRL")
        PBAR_CTRL.Name = "PBAR_CTRL"
        ' 
        ' LabelControl3
        ' 
        LabelControl3.Appearance.Font = CType(resources.GetObject("LabelControl3.Appearance.Font"), Drawing.Font)
        LabelControl3.Appearance.Options.UseFont = True
        resources.ApplyResources(LabelControl3, "LabelControl3")
        LabelControl3.Name = "LabelControl3"
        ' 
        ' LabelControl2
        ' 
        LabelControl2.Appearance.Font = CType(resources.GetObject("LabelControl2.Appearance.Font"), Drawing.Font)
        LabelControl2.Appearance.Options.UseFont = True
        resources.ApplyResources(LabelControl2, "LabelControl2")
        LabelControl2.Name = "LabelControl2"
        ' 
        ' TXT_DT_TO
        ' 
        resources.ApplyResources(TXT_DT_TO, "TXT_DT_TO")
        TXT_DT_TO.EnterMoveNextControl = True
        TXT_DT_TO.Name = "TXT_DT_TO"
        TXT_DT_TO.Properties.AllowMouseWheel = False
        TXT_DT_TO.Properties.Appearance.Font = CType(resources.GetObject("TXT_DT_TO.Properties.Appearance.Font"), Drawing.Font)
        TXT_DT_TO.Properties.Appearance.Options.UseFont = True
        TXT_DT_TO.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("TXT_DT_TO.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        TXT_DT_TO.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("TXT_DT_TO.Properties.CalendarTimeProperties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        TXT_DT_TO.Properties.Mask.MaskType = CType(resources.GetObject("TXT_DT_TO.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        TXT_DT_TO.Properties.Mask.UseMaskAsDisplayFormat = CBool(resources.GetObject("TXT_DT_TO.Properties.Mask.UseMaskAsDisplayFormat"))
        TXT_DT_TO.Properties.TodayDate = New Date(2020, 7, 17, 1, 51, 5, 0)
        ' 
        ' BTN_GENERATE
        ' 
        BTN_GENERATE.Appearance.Font = CType(resources.GetObject("BTN_GENERATE.Appearance.Font"), Drawing.Font)
        BTN_GENERATE.Appearance.Options.UseFont = True
        resources.ApplyResources(BTN_GENERATE, "BTN_GENERATE")
        BTN_GENERATE.Name = "BTN_GENERATE"
        BTN_GENERATE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False
        ' 
        ' BTN_CLOSE
        ' 
        BTN_CLOSE.Appearance.Font = CType(resources.GetObject("BTN_CLOSE.Appearance.Font"), Drawing.Font)
        BTN_CLOSE.Appearance.Options.UseFont = True
        resources.ApplyResources(BTN_CLOSE, "BTN_CLOSE")
        BTN_CLOSE.Name = "BTN_CLOSE"
        BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False
        ' 
        ' LabelControl6
        ' 
        LabelControl6.Appearance.Font = CType(resources.GetObject("LabelControl6.Appearance.Font"), Drawing.Font)
        LabelControl6.Appearance.Options.UseFont = True
        resources.ApplyResources(LabelControl6, "LabelControl6")
        LabelControl6.Name = "LabelControl6"
        ' 
        ' CHK_CMB_JOBMENU
        ' 
        CHK_CMB_JOBMENU.EnterMoveNextControl = True
        resources.ApplyResources(CHK_CMB_JOBMENU, "CHK_CMB_JOBMENU")
        CHK_CMB_JOBMENU.Name = "CHK_CMB_JOBMENU"
        CHK_CMB_JOBMENU.Properties.Appearance.Font = CType(resources.GetObject("CheckedComboBoxEdit1.Properties.Appearance.Font"), Drawing.Font)
        CHK_CMB_JOBMENU.Properties.Appearance.Options.UseFont = True
        CHK_CMB_JOBMENU.Properties.AppearanceDisabled.Font = CType(resources.GetObject("CHK_CMB_JOBMENU.Properties.AppearanceDisabled.Font"), Drawing.Font)
        CHK_CMB_JOBMENU.Properties.AppearanceDisabled.Options.UseFont = True
        CHK_CMB_JOBMENU.Properties.AppearanceDropDown.Font = CType(resources.GetObject("CHK_CMB_JOBMENU.Properties.AppearanceDropDown.Font"), Drawing.Font)
        CHK_CMB_JOBMENU.Properties.AppearanceDropDown.Options.UseFont = True
        CHK_CMB_JOBMENU.Properties.AppearanceFocused.Font = CType(resources.GetObject("CHK_CMB_JOBMENU.Properties.AppearanceFocused.Font"), Drawing.Font)
        CHK_CMB_JOBMENU.Properties.AppearanceFocused.Options.UseFont = True
        CHK_CMB_JOBMENU.Properties.AppearanceReadOnly.Font = CType(resources.GetObject("CHK_CMB_JOBMENU.Properties.AppearanceReadOnly.Font"), Drawing.Font)
        CHK_CMB_JOBMENU.Properties.AppearanceReadOnly.Options.UseFont = True
        CHK_CMB_JOBMENU.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("CheckedComboBoxEdit1.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        ' 
        ' LabelControl4
        ' 
        LabelControl4.Appearance.Font = CType(resources.GetObject("LabelControl4.Appearance.Font"), Drawing.Font)
        LabelControl4.Appearance.Options.UseFont = True
        resources.ApplyResources(LabelControl4, "LabelControl4")
        LabelControl4.Name = "LabelControl4"
        ' 
        ' TS_HNSWINW
        ' 
        TS_HNSWINW.EnterMoveNextControl = True
        resources.ApplyResources(TS_HNSWINW, "TS_HNSWINW")
        TS_HNSWINW.Name = "TS_HNSWINW"
        TS_HNSWINW.Properties.Appearance.Font = CType(resources.GetObject("ToggleSwitch1.Properties.Appearance.Font"), Drawing.Font)
        TS_HNSWINW.Properties.Appearance.Options.UseFont = True
        TS_HNSWINW.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        TS_HNSWINW.Properties.GlyphAlignment = CType(resources.GetObject("ToggleSwitch1.Properties.GlyphAlignment"), DevExpress.Utils.HorzAlignment)
        TS_HNSWINW.Properties.OffText = resources.GetString("ToggleSwitch1.Properties.OffText")
        TS_HNSWINW.Properties.OnText = resources.GetString("ToggleSwitch1.Properties.OnText")
        ' 
        ' XtraStatement1A
        ' 
        AutoScaleMode = Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Controls.Add(BTN_GENERATE)
        Controls.Add(BTN_CLOSE)
        Controls.Add(PanelControl1)
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        IconOptions.Icon = CType(resources.GetObject("XtraStatement1A.IconOptions.Icon"), Icon)
        KeyPreview = True
        MaximizeBox = False
        MinimizeBox = False
        Name = "XtraStatement1A"
        ShowInTaskbar = False
        CType(TXT_DT_FROM.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(TXT_DT_FROM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        PanelControl1.ResumeLayout(False)
        PanelControl1.PerformLayout()
        CType(RB_REPO_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(TS_INC_SERVCE1A.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(PBAR_CTRL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(TXT_DT_TO.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(TXT_DT_TO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(CHK_CMB_JOBMENU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(TS_HNSWINW.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents TXT_DT_FROM As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_DT_TO As DevExpress.XtraEditors.DateEdit
    Friend WithEvents BTN_GENERATE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PBAR_CTRL As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LBL_MSG As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RB_REPO_TYPE As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TS_INC_SERVCE1A As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CHK_CMB_JOBMENU As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TS_HNSWINW As DevExpress.XtraEditors.ToggleSwitch
End Class
