<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class syncform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(syncform))
        Me.btn_browse = New System.Windows.Forms.Button
        Me.txt_loca = New System.Windows.Forms.TextBox
        Me.btn_Sync = New System.Windows.Forms.Button
        Me.btn_close = New System.Windows.Forms.Button
        Me.lbl_thread = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbl_host = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lbl_curver = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lbl_ver = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.flx = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.lbl_subtrans = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.pbar_subtrans = New System.Windows.Forms.ProgressBar
        CType(Me.flx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_browse
        '
        Me.btn_browse.Location = New System.Drawing.Point(510, 19)
        Me.btn_browse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Size = New System.Drawing.Size(40, 28)
        Me.btn_browse.TabIndex = 1
        Me.btn_browse.Text = "..."
        Me.btn_browse.UseVisualStyleBackColor = True
        '
        'txt_loca
        '
        Me.txt_loca.BackColor = System.Drawing.Color.White
        Me.txt_loca.Location = New System.Drawing.Point(10, 20)
        Me.txt_loca.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_loca.Name = "txt_loca"
        Me.txt_loca.ReadOnly = True
        Me.txt_loca.Size = New System.Drawing.Size(492, 25)
        Me.txt_loca.TabIndex = 0
        Me.txt_loca.TabStop = False
        '
        'btn_Sync
        '
        Me.btn_Sync.Location = New System.Drawing.Point(363, 466)
        Me.btn_Sync.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_Sync.Name = "btn_Sync"
        Me.btn_Sync.Size = New System.Drawing.Size(100, 29)
        Me.btn_Sync.TabIndex = 4
        Me.btn_Sync.Text = "Update [F5]"
        Me.btn_Sync.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(466, 466)
        Me.btn_close.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(100, 29)
        Me.btn_close.TabIndex = 5
        Me.btn_close.Text = "Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'lbl_thread
        '
        Me.lbl_thread.AutoSize = True
        Me.lbl_thread.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_thread.Location = New System.Drawing.Point(327, 43)
        Me.lbl_thread.Name = "lbl_thread"
        Me.lbl_thread.Size = New System.Drawing.Size(16, 17)
        Me.lbl_thread.TabIndex = 7
        Me.lbl_thread.Text = "#"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(219, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 17)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Server Version:"
        '
        'lbl_host
        '
        Me.lbl_host.AutoSize = True
        Me.lbl_host.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_host.Location = New System.Drawing.Point(327, 23)
        Me.lbl_host.Name = "lbl_host"
        Me.lbl_host.Size = New System.Drawing.Size(16, 17)
        Me.lbl_host.TabIndex = 5
        Me.lbl_host.Text = "#"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(219, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 17)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Host:"
        '
        'lbl_curver
        '
        Me.lbl_curver.AutoSize = True
        Me.lbl_curver.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_curver.Location = New System.Drawing.Point(126, 23)
        Me.lbl_curver.Name = "lbl_curver"
        Me.lbl_curver.Size = New System.Drawing.Size(45, 17)
        Me.lbl_curver.TabIndex = 3
        Me.lbl_curver.Text = "0.0.0.0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Current Version:"
        '
        'lbl_ver
        '
        Me.lbl_ver.AutoSize = True
        Me.lbl_ver.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ver.ForeColor = System.Drawing.Color.Blue
        Me.lbl_ver.Location = New System.Drawing.Point(126, 43)
        Me.lbl_ver.Name = "lbl_ver"
        Me.lbl_ver.Size = New System.Drawing.Size(45, 17)
        Me.lbl_ver.TabIndex = 1
        Me.lbl_ver.Text = "0.0.0.0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "New Version:"
        '
        'flx
        '
        Me.flx.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flx.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx.Location = New System.Drawing.Point(9, 128)
        Me.flx.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.flx.Name = "flx"
        Me.flx.Rows.Count = 1
        Me.flx.Rows.DefaultSize = 21
        Me.flx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx.Size = New System.Drawing.Size(557, 296)
        Me.flx.StyleInfo = resources.GetString("flx.StyleInfo")
        Me.flx.TabIndex = 0
        '
        'lbl_subtrans
        '
        Me.lbl_subtrans.AutoSize = True
        Me.lbl_subtrans.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_subtrans.Location = New System.Drawing.Point(6, 427)
        Me.lbl_subtrans.Name = "lbl_subtrans"
        Me.lbl_subtrans.Size = New System.Drawing.Size(16, 17)
        Me.lbl_subtrans.TabIndex = 9
        Me.lbl_subtrans.Text = "#"
        Me.lbl_subtrans.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btn_browse)
        Me.GroupBox1.Controls.Add(Me.txt_loca)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 4)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(557, 55)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "UPD Folder Location"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbl_thread)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lbl_host)
        Me.GroupBox2.Controls.Add(Me.lbl_ver)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.lbl_curver)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 59)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(557, 66)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GARRETRA Server Info"
        '
        'pbar_subtrans
        '
        Me.pbar_subtrans.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbar_subtrans.Location = New System.Drawing.Point(9, 451)
        Me.pbar_subtrans.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbar_subtrans.Name = "pbar_subtrans"
        Me.pbar_subtrans.Size = New System.Drawing.Size(557, 8)
        Me.pbar_subtrans.Step = 1
        Me.pbar_subtrans.TabIndex = 14
        '
        'syncform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 500)
        Me.Controls.Add(Me.flx)
        Me.Controls.Add(Me.pbar_subtrans)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lbl_subtrans)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.btn_Sync)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "syncform"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        CType(Me.flx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_browse As System.Windows.Forms.Button
    Friend WithEvents txt_loca As System.Windows.Forms.TextBox
    Friend WithEvents btn_Sync As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents lbl_ver As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_curver As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents flx As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lbl_subtrans As System.Windows.Forms.Label
    Friend WithEvents lbl_host As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_thread As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents pbar_subtrans As System.Windows.Forms.ProgressBar

End Class
