Imports System.Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class calfrm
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
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(calfrm))
        Me.calcs = New Infragistics.Win.UltraWinEditors.UltraWinCalc.UltraCalculator()
        Me.btn_close = New System.Windows.Forms.Button()
        CType(Me.calcs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'calcs
        '
        Appearance3.FontData.SizeInPoints = 16.0!
        Me.calcs.Appearance = Appearance3
        Me.calcs.Location = New System.Drawing.Point(1, 2)
        Me.calcs.Name = "calcs"
        Me.calcs.Size = New System.Drawing.Size(330, 291)
        Me.calcs.TabIndex = 0
        Me.calcs.Text = "0."
        '
        'btn_close
        '
        Me.btn_close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_close.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_close.Location = New System.Drawing.Point(226, 297)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(103, 28)
        Me.btn_close.TabIndex = 1
        Me.btn_close.Text = "OK [Esc]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'calfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_close
        Me.ClientSize = New System.Drawing.Size(331, 328)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.calcs)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "calfrm"
        Me.ShowInTaskbar = False
        Me.Text = "calfrm"
        CType(Me.calcs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents calcs As Infragistics.Win.UltraWinEditors.UltraWinCalc.UltraCalculator
    Friend WithEvents btn_close As Button
End Class
