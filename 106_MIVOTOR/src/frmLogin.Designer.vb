<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents OK As SlButton
    Friend WithEvents btnExit As SlButton
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUNamePass = New System.Windows.Forms.Label()
        Me.lblLoginMsg = New System.Windows.Forms.Label()
        Me.btnExit = New SlButton(Me.components)
        Me.OK = New SlButton(Me.components)
        Me.oUserName = New SLGET(Me.components)
        Me.oPassword = New SLGET(Me.components)
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Image = CType(resources.GetObject("LogoPictureBox.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(165, 156)
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Gainsboro
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 157)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(384, 22)
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "Authenticate your login"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.ForeColor = System.Drawing.Color.Red
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(139, 17)
        Me.ToolStripStatusLabel1.Text = "Authenticate your login"
        Me.ToolStripStatusLabel1.Visible = False
        '
        'lblUNamePass
        '
        Me.lblUNamePass.AutoSize = True
        Me.lblUNamePass.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUNamePass.ForeColor = System.Drawing.Color.Red
        Me.lblUNamePass.Location = New System.Drawing.Point(175, 101)
        Me.lblUNamePass.Name = "lblUNamePass"
        Me.lblUNamePass.Size = New System.Drawing.Size(136, 12)
        Me.lblUNamePass.TabIndex = 7
        Me.lblUNamePass.Text = "Invalid UserName Or Password"
        Me.lblUNamePass.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblUNamePass.Visible = False
        '
        'lblLoginMsg
        '
        Me.lblLoginMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoginMsg.ForeColor = System.Drawing.Color.Red
        Me.lblLoginMsg.Location = New System.Drawing.Point(176, 7)
        Me.lblLoginMsg.Name = "lblLoginMsg"
        Me.lblLoginMsg.Size = New System.Drawing.Size(184, 23)
        Me.lblLoginMsg.TabIndex = 8
        Me.lblLoginMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.Navy
        Me.btnExit.Location = New System.Drawing.Point(291, 124)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(67, 23)
        Me.btnExit.TabIndex = 3
        Me.btnExit.TabStop = False
        Me.btnExit.Text = "E&xit"
        '
        'OK
        '
        Me.OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK.ForeColor = System.Drawing.Color.Navy
        Me.OK.Location = New System.Drawing.Point(218, 124)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(67, 23)
        Me.OK.TabIndex = 2
        Me.OK.Text = "&OK"
        '
        'oUserName
        '
        Me.oUserName.AllowKeys = SLGET.AllowedKeys.Uppercase
        Me.oUserName.BackColor = System.Drawing.Color.White
        Me.oUserName.Cargo = 0
        Me.oUserName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.oUserName.DecimalLength = 0
        Me.oUserName.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.oUserName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.oUserName.ListHeight = 0
        Me.oUserName.Location = New System.Drawing.Point(175, 48)
        Me.oUserName.Name = "oUserName"
        Me.oUserName.SaveToFld = ""
        Me.oUserName.SetMask = Nothing
        Me.oUserName.SetValue = "ADMIN"
        Me.oUserName.Size = New System.Drawing.Size(181, 20)
        Me.oUserName.TabIndex = 0
        Me.oUserName.Text = "ADMIN"
        Me.oUserName.Value = "ADMIN"
        '
        'oPassword
        '
        Me.oPassword.AllowKeys = SLGET.AllowedKeys.Uppercase
        Me.oPassword.BackColor = System.Drawing.Color.White
        Me.oPassword.Cargo = 0
        Me.oPassword.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.oPassword.DecimalLength = 0
        Me.oPassword.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.oPassword.ListHeight = 0
        Me.oPassword.Location = New System.Drawing.Point(175, 77)
        Me.oPassword.Name = "oPassword"
        Me.oPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.oPassword.SaveToFld = ""
        Me.oPassword.SetMask = Nothing
        Me.oPassword.SetValue = ""
        Me.oPassword.Size = New System.Drawing.Size(181, 20)
        Me.oPassword.TabIndex = 1
        Me.oPassword.Value = ""
        '
        'frmLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(384, 179)
        Me.Controls.Add(Me.oPassword)
        Me.Controls.Add(Me.oUserName)
        Me.Controls.Add(Me.lblLoginMsg)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.lblUNamePass)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "User Login"
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblUNamePass As System.Windows.Forms.Label
    Friend WithEvents lblLoginMsg As System.Windows.Forms.Label
    Friend WithEvents oUserName As SLGET
    Friend WithEvents oPassword As SLGET
End Class
