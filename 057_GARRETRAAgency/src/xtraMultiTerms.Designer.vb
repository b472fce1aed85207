<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraMultiTerms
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraMultiTerms))
        Me.TXT_SUPP = New DevExpress.XtraEditors.TextEdit()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.TXT_CUST_CITY = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_SUPP_CITY = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_TERMS = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_CUST = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_DELETE = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.TXT_SUPP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TXT_CUST_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SUPP_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TERMS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CUST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TXT_SUPP
        '
        Me.TXT_SUPP.Location = New System.Drawing.Point(75, 6)
        Me.TXT_SUPP.Name = "TXT_SUPP"
        Me.TXT_SUPP.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_SUPP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SUPP.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_SUPP.Properties.Appearance.Options.UseFont = True
        Me.TXT_SUPP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SUPP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SUPP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SUPP.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SUPP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SUPP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SUPP.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SUPP.Size = New System.Drawing.Size(321, 22)
        Me.TXT_SUPP.TabIndex = 0
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.TXT_CUST_CITY)
        Me.PanelControl1.Controls.Add(Me.TXT_SUPP_CITY)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.TXT_TERMS)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.TXT_CUST)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.TXT_SUPP)
        Me.PanelControl1.Location = New System.Drawing.Point(3, 3)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(628, 90)
        Me.PanelControl1.TabIndex = 0
        '
        'TXT_CUST_CITY
        '
        Me.TXT_CUST_CITY.Location = New System.Drawing.Point(399, 34)
        Me.TXT_CUST_CITY.Name = "TXT_CUST_CITY"
        Me.TXT_CUST_CITY.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_CUST_CITY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CUST_CITY.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_CUST_CITY.Properties.Appearance.Options.UseFont = True
        Me.TXT_CUST_CITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CUST_CITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CUST_CITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CUST_CITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CUST_CITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CUST_CITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CUST_CITY.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_CUST_CITY.Properties.ReadOnly = True
        Me.TXT_CUST_CITY.Size = New System.Drawing.Size(224, 22)
        Me.TXT_CUST_CITY.TabIndex = 9
        Me.TXT_CUST_CITY.TabStop = False
        '
        'TXT_SUPP_CITY
        '
        Me.TXT_SUPP_CITY.Location = New System.Drawing.Point(399, 6)
        Me.TXT_SUPP_CITY.Name = "TXT_SUPP_CITY"
        Me.TXT_SUPP_CITY.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_SUPP_CITY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SUPP_CITY.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_SUPP_CITY.Properties.Appearance.Options.UseFont = True
        Me.TXT_SUPP_CITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SUPP_CITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SUPP_CITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SUPP_CITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SUPP_CITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SUPP_CITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SUPP_CITY.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SUPP_CITY.Properties.ReadOnly = True
        Me.TXT_SUPP_CITY.Size = New System.Drawing.Size(224, 22)
        Me.TXT_SUPP_CITY.TabIndex = 8
        Me.TXT_SUPP_CITY.TabStop = False
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(9, 65)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(42, 16)
        Me.LabelControl3.TabIndex = 7
        Me.LabelControl3.Text = "Terms:"
        '
        'TXT_TERMS
        '
        Me.TXT_TERMS.EnterMoveNextControl = True
        Me.TXT_TERMS.Location = New System.Drawing.Point(75, 62)
        Me.TXT_TERMS.Name = "TXT_TERMS"
        Me.TXT_TERMS.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_TERMS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TERMS.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_TERMS.Properties.Appearance.Options.UseFont = True
        Me.TXT_TERMS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TERMS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TERMS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TERMS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TERMS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TERMS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TERMS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_TERMS.Properties.MaxLength = 150
        Me.TXT_TERMS.Size = New System.Drawing.Size(545, 22)
        Me.TXT_TERMS.TabIndex = 2
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(9, 37)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(60, 16)
        Me.LabelControl2.TabIndex = 5
        Me.LabelControl2.Text = "Customer:"
        '
        'TXT_CUST
        '
        Me.TXT_CUST.Location = New System.Drawing.Point(75, 34)
        Me.TXT_CUST.Name = "TXT_CUST"
        Me.TXT_CUST.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_CUST.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CUST.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_CUST.Properties.Appearance.Options.UseFont = True
        Me.TXT_CUST.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CUST.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CUST.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CUST.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CUST.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CUST.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CUST.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_CUST.Size = New System.Drawing.Size(321, 22)
        Me.TXT_CUST.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(9, 9)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(52, 16)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "Supplier:"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(521, 99)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(110, 23)
        Me.BTN_CLOSE.TabIndex = 3
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(405, 99)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(110, 23)
        Me.BTN_SAVE.TabIndex = 2
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_DELETE
        '
        Me.BTN_DELETE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DELETE.Appearance.Options.UseFont = True
        Me.BTN_DELETE.Location = New System.Drawing.Point(289, 99)
        Me.BTN_DELETE.Name = "BTN_DELETE"
        Me.BTN_DELETE.Size = New System.Drawing.Size(110, 23)
        Me.BTN_DELETE.TabIndex = 1
        Me.BTN_DELETE.TabStop = False
        Me.BTN_DELETE.Text = "Delete [Ctrl+D]"
        '
        'xtraMultiTerms
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(635, 128)
        Me.Controls.Add(Me.BTN_DELETE)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraMultiTerms"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraMultiDhara"
        CType(Me.TXT_SUPP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.TXT_CUST_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SUPP_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TERMS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CUST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TXT_SUPP As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_TERMS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_CUST As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_DELETE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TXT_SUPP_CITY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_CUST_CITY As DevExpress.XtraEditors.TextEdit
End Class
