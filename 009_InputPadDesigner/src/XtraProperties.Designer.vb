<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraProperties))
        Me.flx_pp = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lbl_Head = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_Messge = New DevExpress.XtraEditors.LabelControl()
        Me.btn_Ok = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Close = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.flx_pp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flx_pp
        '
        Me.flx_pp.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.flx_pp.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_pp.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_pp.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.flx_pp.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flx_pp.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_pp.Location = New System.Drawing.Point(12, 6)
        Me.flx_pp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.flx_pp.Name = "flx_pp"
        Me.flx_pp.Rows.DefaultSize = 22
        Me.flx_pp.Size = New System.Drawing.Size(432, 332)
        Me.flx_pp.StyleInfo = resources.GetString("flx_pp.StyleInfo")
        Me.flx_pp.TabIndex = 1
        '
        'lbl_Head
        '
        Me.lbl_Head.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Head.Appearance.Options.UseFont = True
        Me.lbl_Head.Location = New System.Drawing.Point(12, 345)
        Me.lbl_Head.Name = "lbl_Head"
        Me.lbl_Head.Size = New System.Drawing.Size(86, 17)
        Me.lbl_Head.TabIndex = 2
        Me.lbl_Head.Text = "LabelControl1"
        '
        'lbl_Messge
        '
        Me.lbl_Messge.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Messge.Appearance.Options.UseFont = True
        Me.lbl_Messge.Appearance.Options.UseTextOptions = True
        Me.lbl_Messge.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lbl_Messge.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lbl_Messge.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lbl_Messge.Location = New System.Drawing.Point(12, 365)
        Me.lbl_Messge.Name = "lbl_Messge"
        Me.lbl_Messge.Size = New System.Drawing.Size(432, 77)
        Me.lbl_Messge.TabIndex = 3
        Me.lbl_Messge.Text = "LabelControl1"
        '
        'btn_Ok
        '
        Me.btn_Ok.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Ok.Appearance.Options.UseFont = True
        Me.btn_Ok.Location = New System.Drawing.Point(220, 453)
        Me.btn_Ok.Name = "btn_Ok"
        Me.btn_Ok.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btn_Ok.Size = New System.Drawing.Size(109, 22)
        Me.btn_Ok.TabIndex = 9
        Me.btn_Ok.Text = "OK [Ctrl+S]"
        '
        'btn_Close
        '
        Me.btn_Close.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.Appearance.Options.UseFont = True
        Me.btn_Close.Location = New System.Drawing.Point(335, 453)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btn_Close.Size = New System.Drawing.Size(109, 22)
        Me.btn_Close.TabIndex = 10
        Me.btn_Close.Text = "Cancel [Esc]"
        '
        'XtraProperties
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(456, 487)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Ok)
        Me.Controls.Add(Me.lbl_Messge)
        Me.Controls.Add(Me.lbl_Head)
        Me.Controls.Add(Me.flx_pp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraProperties.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraProperties"
        CType(Me.flx_pp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents flx_pp As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lbl_Head As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbl_Messge As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btn_Ok As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Close As DevExpress.XtraEditors.SimpleButton
End Class
