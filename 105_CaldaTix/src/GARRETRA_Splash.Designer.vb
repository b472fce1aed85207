<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class GARRETRA_Splash
    Inherits DevExpress.XtraSplashScreen.SplashScreen

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ProgressPanel = New DevExpress.XtraWaitForm.ProgressPanel()
        Me.Worker = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'ProgressPanel
        '
        Me.ProgressPanel.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ProgressPanel.Appearance.Font = New System.Drawing.Font("Segoe UI Semilight", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProgressPanel.Appearance.Options.UseBackColor = True
        Me.ProgressPanel.Appearance.Options.UseFont = True
        Me.ProgressPanel.AppearanceCaption.Font = New System.Drawing.Font("Segoe UI Light", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProgressPanel.AppearanceCaption.Options.UseFont = True
        Me.ProgressPanel.AppearanceDescription.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProgressPanel.AppearanceDescription.Options.UseFont = True
        Me.ProgressPanel.AutoWidth = True
        Me.ProgressPanel.BarAnimationElementThickness = 2
        Me.ProgressPanel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ProgressPanel.Description = "#"
        Me.ProgressPanel.Location = New System.Drawing.Point(1, 237)
        Me.ProgressPanel.LookAndFeel.SkinName = "Visual Studio 2013 Light"
        Me.ProgressPanel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ProgressPanel.Name = "ProgressPanel"
        Me.ProgressPanel.ShowCaption = False
        Me.ProgressPanel.Size = New System.Drawing.Size(329, 19)
        Me.ProgressPanel.TabIndex = 1
        Me.ProgressPanel.Text = "ProgressPanel1"
        '
        'GARRETRA_Splash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(506, 262)
        Me.Controls.Add(Me.ProgressPanel)
        Me.Name = "GARRETRA_Splash"
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ProgressPanel As DevExpress.XtraWaitForm.ProgressPanel
    Friend WithEvents Worker As System.ComponentModel.BackgroundWorker
End Class
