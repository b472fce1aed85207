<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SQLExeform
    Inherits System.Windows.Forms.Form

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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SQLExeform))
        Me.gp_SQL = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txt_sql = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.gp_RESULT = New Infragistics.Win.Misc.UltraGroupBox()
        Me.flx_result = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_print = New System.Windows.Forms.Button()
        CType(Me.gp_SQL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_SQL.SuspendLayout()
        CType(Me.txt_sql, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_RESULT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_RESULT.SuspendLayout()
        CType(Me.flx_result, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gp_SQL
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.gp_SQL.Appearance = Appearance1
        Me.gp_SQL.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.LineInBorder
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Appearance2.BackColor2 = System.Drawing.Color.Transparent
        Appearance2.BorderColor = System.Drawing.Color.DodgerBlue
        Me.gp_SQL.ContentAreaAppearance = Appearance2
        Me.gp_SQL.Controls.Add(Me.txt_sql)
        Appearance3.BackColor = System.Drawing.Color.RoyalBlue
        Appearance3.BackColor2 = System.Drawing.Color.DodgerBlue
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.Color.DodgerBlue
        Appearance3.FontData.BoldAsString = "True"
        Appearance3.ForeColor = System.Drawing.Color.White
        Me.gp_SQL.HeaderAppearance = Appearance3
        Me.gp_SQL.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.gp_SQL.Location = New System.Drawing.Point(9, 12)
        Me.gp_SQL.Name = "gp_SQL"
        Me.gp_SQL.Size = New System.Drawing.Size(1079, 184)
        Me.gp_SQL.TabIndex = 0
        Me.gp_SQL.Text = "SQL Script"
        Me.gp_SQL.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'txt_sql
        '
        Me.txt_sql.AutoSize = False
        Appearance4.FontData.BoldAsString = "True"
        Appearance4.FontData.Name = "Tahoma"
        Appearance4.FontData.SizeInPoints = 9.0!
        Appearance4.TextHAlignAsString = "Center"
        EditorButton1.Appearance = Appearance4
        EditorButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.ThreeD
        EditorButton1.Text = "Execute"
        Me.txt_sql.ButtonsRight.Add(EditorButton1)
        Me.txt_sql.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio
        Me.txt_sql.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_sql.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_sql.Location = New System.Drawing.Point(3, 22)
        Me.txt_sql.MaxLength = 100000
        Me.txt_sql.Multiline = True
        Me.txt_sql.Name = "txt_sql"
        Me.txt_sql.Nullable = False
        Me.txt_sql.Size = New System.Drawing.Size(1073, 159)
        Me.txt_sql.TabIndex = 1
        '
        'gp_RESULT
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Me.gp_RESULT.Appearance = Appearance5
        Me.gp_RESULT.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.LineInBorder
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.BackColor2 = System.Drawing.Color.Transparent
        Appearance6.BorderColor = System.Drawing.Color.DodgerBlue
        Me.gp_RESULT.ContentAreaAppearance = Appearance6
        Me.gp_RESULT.Controls.Add(Me.flx_result)
        Appearance7.BackColor = System.Drawing.Color.RoyalBlue
        Appearance7.BackColor2 = System.Drawing.Color.DodgerBlue
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance7.BorderColor = System.Drawing.Color.DodgerBlue
        Appearance7.FontData.BoldAsString = "True"
        Appearance7.ForeColor = System.Drawing.Color.White
        Me.gp_RESULT.HeaderAppearance = Appearance7
        Me.gp_RESULT.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.gp_RESULT.Location = New System.Drawing.Point(12, 211)
        Me.gp_RESULT.Name = "gp_RESULT"
        Me.gp_RESULT.Size = New System.Drawing.Size(1079, 115)
        Me.gp_RESULT.TabIndex = 2
        Me.gp_RESULT.Text = "Result Set"
        Me.gp_RESULT.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'flx_result
        '
        Me.flx_result.AllowEditing = False
        Me.flx_result.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.flx_result.AutoSearchDelay = 3.0R
        Me.flx_result.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_result.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx_result.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_result.Location = New System.Drawing.Point(3, 22)
        Me.flx_result.Name = "flx_result"
        Me.flx_result.Rows.DefaultSize = 19
        Me.flx_result.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_result.ShowCellLabels = True
        Me.flx_result.Size = New System.Drawing.Size(1073, 90)
        Me.flx_result.StyleInfo = resources.GetString("flx_result.StyleInfo")
        Me.flx_result.TabIndex = 1
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(984, 465)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(104, 28)
        Me.btn_close.TabIndex = 4
        Me.btn_close.Text = "&Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_print
        '
        Me.btn_print.Location = New System.Drawing.Point(874, 465)
        Me.btn_print.Name = "btn_print"
        Me.btn_print.Size = New System.Drawing.Size(104, 28)
        Me.btn_print.TabIndex = 5
        Me.btn_print.Text = "&Print [Ctrl+P]"
        Me.btn_print.UseVisualStyleBackColor = True
        '
        'SQLExeform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1225, 516)
        Me.Controls.Add(Me.btn_print)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.gp_RESULT)
        Me.Controls.Add(Me.gp_SQL)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SQLExeform"
        Me.ShowInTaskbar = False
        Me.Text = "exeSQLform"
        CType(Me.gp_SQL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_SQL.ResumeLayout(False)
        CType(Me.txt_sql, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_RESULT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_RESULT.ResumeLayout(False)
        CType(Me.flx_result, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gp_SQL As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_sql As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents gp_RESULT As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents flx_result As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_print As System.Windows.Forms.Button
End Class
