<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraCaptureImage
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
        Dim WindowsUIButtonImageOptions1 As DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions = New DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraCaptureImage))
        Dim WindowsUIButtonImageOptions2 As DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions = New DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions()
        Dim WindowsUIButtonImageOptions3 As DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions = New DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions()
        Dim WindowsUIButtonImageOptions4 As DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions = New DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions()
        Dim WindowsUIButtonImageOptions5 As DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions = New DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions()
        Me.CameraCtrl = New DevExpress.XtraEditors.Camera.CameraControl()
        Me.WinUIBtnPanel = New DevExpress.XtraBars.Docking2010.WindowsUIButtonPanel()
        Me.TabCtrl = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.picEdit = New DevExpress.XtraEditors.PictureEdit()
        CType(Me.TabCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCtrl.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.picEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CameraCtrl
        '
        Me.CameraCtrl.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.CameraCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CameraCtrl.Location = New System.Drawing.Point(0, 0)
        Me.CameraCtrl.Name = "CameraCtrl"
        Me.CameraCtrl.ShowSettingsButton = False
        Me.CameraCtrl.Size = New System.Drawing.Size(637, 380)
        Me.CameraCtrl.TabIndex = 0
        Me.CameraCtrl.Text = "CameraCtrl"
        '
        'WinUIBtnPanel
        '
        Me.WinUIBtnPanel.AppearanceButton.Hovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.WinUIBtnPanel.AppearanceButton.Hovered.Options.UseFont = True
        Me.WinUIBtnPanel.AppearanceButton.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WinUIBtnPanel.AppearanceButton.Normal.Options.UseFont = True
        Me.WinUIBtnPanel.AppearanceButton.Pressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.WinUIBtnPanel.AppearanceButton.Pressed.Options.UseFont = True
        WindowsUIButtonImageOptions1.SvgImage = CType(resources.GetObject("WindowsUIButtonImageOptions1.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        WindowsUIButtonImageOptions2.SvgImage = CType(resources.GetObject("WindowsUIButtonImageOptions2.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        WindowsUIButtonImageOptions3.SvgImage = CType(resources.GetObject("WindowsUIButtonImageOptions3.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        WindowsUIButtonImageOptions4.SvgImage = CType(resources.GetObject("WindowsUIButtonImageOptions4.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        WindowsUIButtonImageOptions5.SvgImage = CType(resources.GetObject("WindowsUIButtonImageOptions5.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.WinUIBtnPanel.Buttons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraBars.Docking2010.WindowsUIButton("Camera [F6]", True, WindowsUIButtonImageOptions1, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "", -1, True, Nothing, True, False, True, CType(0, Short), -1, False), New DevExpress.XtraBars.Docking2010.WindowsUIButton("Settings [F7]", True, WindowsUIButtonImageOptions2, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "", -1, True, Nothing, True, False, True, CType(1, Short), -1, False), New DevExpress.XtraBars.Docking2010.WindowsUISeparator(), New DevExpress.XtraBars.Docking2010.WindowsUIButton("Browse Image [F8]", True, WindowsUIButtonImageOptions3, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "", -1, True, Nothing, True, False, True, CType(2, Short), -1, False), New DevExpress.XtraBars.Docking2010.WindowsUISeparator(), New DevExpress.XtraBars.Docking2010.WindowsUIButton("Save [Ctrl+S]", True, WindowsUIButtonImageOptions4, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "", -1, True, Nothing, True, False, True, CType(3, Short), -1, False), New DevExpress.XtraBars.Docking2010.WindowsUIButton("Cancel [Esc]", True, WindowsUIButtonImageOptions5, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "", -1, True, Nothing, True, False, True, CType(4, Short), -1, False)})
        Me.WinUIBtnPanel.EnableImageTransparency = True
        Me.WinUIBtnPanel.Location = New System.Drawing.Point(7, 413)
        Me.WinUIBtnPanel.Name = "WinUIBtnPanel"
        Me.WinUIBtnPanel.Size = New System.Drawing.Size(639, 73)
        Me.WinUIBtnPanel.TabIndex = 1
        Me.WinUIBtnPanel.Text = "WindowsUIButtonPanel1"
        '
        'TabCtrl
        '
        Me.TabCtrl.Location = New System.Drawing.Point(7, 2)
        Me.TabCtrl.Name = "TabCtrl"
        Me.TabCtrl.SelectedTabPage = Me.XtraTabPage1
        Me.TabCtrl.Size = New System.Drawing.Size(639, 405)
        Me.TabCtrl.TabIndex = 2
        Me.TabCtrl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        Me.TabCtrl.Transition.AllowTransition = DevExpress.Utils.DefaultBoolean.[False]
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.CameraCtrl)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(637, 380)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.picEdit)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(637, 380)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'picEdit
        '
        Me.picEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picEdit.Location = New System.Drawing.Point(0, 0)
        Me.picEdit.Name = "picEdit"
        Me.picEdit.Properties.AllowFocused = False
        Me.picEdit.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picEdit.Properties.ShowEditMenuItem = DevExpress.Utils.DefaultBoolean.[True]
        Me.picEdit.Properties.ShowMenu = False
        Me.picEdit.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.picEdit.Size = New System.Drawing.Size(637, 380)
        Me.picEdit.TabIndex = 0
        '
        'XtraCaptureImage
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(654, 491)
        Me.Controls.Add(Me.TabCtrl)
        Me.Controls.Add(Me.WinUIBtnPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraCaptureImage.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraCaptureImage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "XtraCaptureImage"
        CType(Me.TabCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCtrl.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.picEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CameraCtrl As DevExpress.XtraEditors.Camera.CameraControl
    Friend WithEvents WinUIBtnPanel As DevExpress.XtraBars.Docking2010.WindowsUIButtonPanel
    Friend WithEvents TabCtrl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents picEdit As DevExpress.XtraEditors.PictureEdit
End Class
