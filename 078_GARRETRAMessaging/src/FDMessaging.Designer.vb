<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDMessaging
    Inherits DevExpress.XtraBars.FluentDesignSystem.FluentDesignForm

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FDMessaging))
        Me.containerCtrl = New DevExpress.XtraBars.FluentDesignSystem.FluentDesignFormContainer()
        Me.aCtrl = New DevExpress.XtraBars.Navigation.AccordionControl()
        Me.aceSMS = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceAcBal = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.imgCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.FluentDesignFormControl1 = New DevExpress.XtraBars.FluentDesignSystem.FluentDesignFormControl()
        CType(Me.aCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FluentDesignFormControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'containerCtrl
        '
        Me.containerCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.containerCtrl.Location = New System.Drawing.Point(217, 33)
        Me.containerCtrl.Margin = New System.Windows.Forms.Padding(2)
        Me.containerCtrl.Name = "containerCtrl"
        Me.containerCtrl.Size = New System.Drawing.Size(539, 493)
        Me.containerCtrl.TabIndex = 0
        '
        'aCtrl
        '
        Me.aCtrl.AnimationType = DevExpress.XtraBars.Navigation.AnimationType.Simple
        Me.aCtrl.Appearance.AccordionControl.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aCtrl.Appearance.AccordionControl.Options.UseFont = True
        Me.aCtrl.Appearance.Group.Disabled.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.aCtrl.Appearance.Group.Disabled.Options.UseFont = True
        Me.aCtrl.Appearance.Group.Hovered.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.aCtrl.Appearance.Group.Hovered.Options.UseFont = True
        Me.aCtrl.Appearance.Group.Normal.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aCtrl.Appearance.Group.Normal.Options.UseFont = True
        Me.aCtrl.Appearance.Group.Pressed.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.aCtrl.Appearance.Group.Pressed.Options.UseFont = True
        Me.aCtrl.Appearance.Hint.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.aCtrl.Appearance.Hint.Options.UseFont = True
        Me.aCtrl.Appearance.Item.Disabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.aCtrl.Appearance.Item.Disabled.Options.UseFont = True
        Me.aCtrl.Appearance.Item.Hovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.aCtrl.Appearance.Item.Hovered.Options.UseFont = True
        Me.aCtrl.Appearance.Item.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aCtrl.Appearance.Item.Normal.Options.UseFont = True
        Me.aCtrl.Appearance.Item.Pressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.aCtrl.Appearance.Item.Pressed.Options.UseFont = True
        Me.aCtrl.Dock = System.Windows.Forms.DockStyle.Left
        Me.aCtrl.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.aceSMS})
        Me.aCtrl.Images = Me.imgCollection
        Me.aCtrl.Location = New System.Drawing.Point(0, 33)
        Me.aCtrl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.aCtrl.LookAndFeel.UseWindowsXPTheme = True
        Me.aCtrl.Margin = New System.Windows.Forms.Padding(2)
        Me.aCtrl.Name = "aCtrl"
        Me.aCtrl.ScrollBarMode = DevExpress.XtraBars.Navigation.ScrollBarMode.Touch
        Me.aCtrl.Size = New System.Drawing.Size(217, 493)
        Me.aCtrl.TabIndex = 1
        Me.aCtrl.ViewType = DevExpress.XtraBars.Navigation.AccordionControlViewType.HamburgerMenu
        '
        'aceSMS
        '
        Me.aceSMS.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.aceAcBal})
        Me.aceSMS.Expanded = True
        Me.aceSMS.ImageOptions.ImageIndex = 1
        Me.aceSMS.Name = "aceSMS"
        Me.aceSMS.Text = "SMS"
        '
        'aceAcBal
        '
        Me.aceAcBal.ImageOptions.Image = My.Resources.Resources.e_acbal
        Me.aceAcBal.Name = "aceAcBal"
        Me.aceAcBal.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.aceAcBal.Text = "Account Balance"
        '
        'imgCollection
        '
        Me.imgCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.imgCollection.ImageStream = CType(resources.GetObject("imgCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgCollection.Images.SetKeyName(0, "mail.png")
        Me.imgCollection.Images.SetKeyName(1, "sms.png")
        '
        'FluentDesignFormControl1
        '
        Me.FluentDesignFormControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FluentDesignFormControl1.FluentDesignForm = Me
        Me.FluentDesignFormControl1.Location = New System.Drawing.Point(0, 0)
        Me.FluentDesignFormControl1.Margin = New System.Windows.Forms.Padding(2)
        Me.FluentDesignFormControl1.Name = "FluentDesignFormControl1"
        Me.FluentDesignFormControl1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FluentDesignFormControl1.Size = New System.Drawing.Size(756, 33)
        Me.FluentDesignFormControl1.TabIndex = 2
        Me.FluentDesignFormControl1.TabStop = False
        '
        'FDMessaging
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(756, 526)
        Me.ControlContainer = Me.containerCtrl
        Me.Controls.Add(Me.containerCtrl)
        Me.Controls.Add(Me.aCtrl)
        Me.Controls.Add(Me.FluentDesignFormControl1)
        Me.FluentDesignFormControl = Me.FluentDesignFormControl1
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = True
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "FDMessaging"
        Me.NavigationControl = Me.aCtrl
        Me.ShowInTaskbar = False
        Me.Text = "FDMessaging"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.aCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FluentDesignFormControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents containerCtrl As DevExpress.XtraBars.FluentDesignSystem.FluentDesignFormContainer
    Friend WithEvents aCtrl As DevExpress.XtraBars.Navigation.AccordionControl
    Friend WithEvents FluentDesignFormControl1 As DevExpress.XtraBars.FluentDesignSystem.FluentDesignFormControl
    Friend WithEvents imgCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents aceSMS As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents aceAcBal As DevExpress.XtraBars.Navigation.AccordionControlElement
End Class
