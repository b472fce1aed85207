<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_Activity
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_Activity))
        Me.FLX_LIST = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TXT_SEARCH = New DevExpress.XtraEditors.SearchControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.FLX_LIST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FLX_LIST
        '
        Me.FLX_LIST.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_LIST.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_LIST.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Flat
        Me.FLX_LIST.ColumnInfo = "0,0,0,0,0,120,Columns:"
        Me.FLX_LIST.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.FLX_LIST.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FLX_LIST.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_LIST.Location = New System.Drawing.Point(5, 35)
        Me.FLX_LIST.Name = "FLX_LIST"
        Me.FLX_LIST.Rows.Count = 1
        Me.FLX_LIST.Rows.DefaultSize = 24
        Me.FLX_LIST.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FLX_LIST.Size = New System.Drawing.Size(644, 249)
        Me.FLX_LIST.StyleInfo = resources.GetString("FLX_LIST.StyleInfo")
        Me.FLX_LIST.TabIndex = 2
        Me.FLX_LIST.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
        '
        'TXT_SEARCH
        '
        Me.TXT_SEARCH.EnterMoveNextControl = True
        Me.TXT_SEARCH.Location = New System.Drawing.Point(5, 5)
        Me.TXT_SEARCH.Name = "TXT_SEARCH"
        Me.TXT_SEARCH.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SEARCH.Properties.Appearance.Options.UseFont = True
        Me.TXT_SEARCH.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SEARCH.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SEARCH.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SEARCH.Properties.AppearanceDropDown.Options.UseFont = True
        Me.TXT_SEARCH.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SEARCH.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SEARCH.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SEARCH.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SEARCH.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Repository.ClearButton(), New DevExpress.XtraEditors.Repository.SearchButton()})
        Me.TXT_SEARCH.Size = New System.Drawing.Size(222, 24)
        Me.TXT_SEARCH.TabIndex = 1
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.TXT_SEARCH)
        Me.PanelControl1.Controls.Add(Me.FLX_LIST)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(654, 289)
        Me.PanelControl1.TabIndex = 3
        '
        'UC_Activity
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(654, 289)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UC_Activity"
        Me.Text = "UC_Activity"
        CType(Me.FLX_LIST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FLX_LIST As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TXT_SEARCH As DevExpress.XtraEditors.SearchControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
End Class
