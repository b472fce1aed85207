<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserMst
    Inherits MIVOTOR.SuperClass

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Me.components = New System.ComponentModel.Container()
        Me.oGroup = New MIVOTOR.SLGET(Me.components)
        Me.SlLabel1 = New MIVOTOR.SLLabel(Me.components)
        Me.oRemarks = New MIVOTOR.SLGET(Me.components)
        Me.SlLabel9 = New MIVOTOR.SLLabel(Me.components)
        Me.oDesignation = New MIVOTOR.SLGET(Me.components)
        Me.SlLabel8 = New MIVOTOR.SLLabel(Me.components)
        Me.oPassword = New MIVOTOR.SLGET(Me.components)
        Me.SlLabel3 = New MIVOTOR.SLLabel(Me.components)
        Me.oUser = New MIVOTOR.SLGET(Me.components)
        Me.SlLabel2 = New MIVOTOR.SLLabel(Me.components)
        Me.oUserCode = New MIVOTOR.SLGET(Me.components)
        Me.SlLabel4 = New MIVOTOR.SLLabel(Me.components)
        Me.oTreeView = New MIVOTOR.BigTreeView(Me.components)
        Me.SuspendLayout()
        '
        'oGroup
        '
        Me.oGroup.AllowKeys = MIVOTOR.SLGET.AllowedKeys.Uppercase
        Me.oGroup.BackColor = System.Drawing.Color.White
        Me.oGroup.Cargo = 0
        Me.oGroup.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.oGroup.DecimalLength = 0
        Me.oGroup.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.oGroup.ListHeight = 0
        Me.oGroup.Location = New System.Drawing.Point(103, 97)
        Me.oGroup.Name = "oGroup"
        Me.oGroup.SaveToFld = ""
        Me.oGroup.SetMask = Nothing
        Me.oGroup.SetValue = ""
        Me.oGroup.Size = New System.Drawing.Size(237, 20)
        Me.oGroup.TabIndex = 7
        Me.oGroup.Value = ""
        '
        'SlLabel1
        '
        Me.SlLabel1.AutoSize = True
        Me.SlLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SlLabel1.Location = New System.Drawing.Point(12, 100)
        Me.SlLabel1.Name = "SlLabel1"
        Me.SlLabel1.Size = New System.Drawing.Size(72, 13)
        Me.SlLabel1.TabIndex = 6
        Me.SlLabel1.Text = "User Group"
        '
        'oRemarks
        '
        Me.oRemarks.AllowKeys = MIVOTOR.SLGET.AllowedKeys.Uppercase
        Me.oRemarks.BackColor = System.Drawing.Color.White
        Me.oRemarks.Cargo = 0
        Me.oRemarks.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.oRemarks.DecimalLength = 0
        Me.oRemarks.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.oRemarks.ListHeight = 0
        Me.oRemarks.Location = New System.Drawing.Point(104, 141)
        Me.oRemarks.Name = "oRemarks"
        Me.oRemarks.SaveToFld = ""
        Me.oRemarks.SetMask = Nothing
        Me.oRemarks.SetValue = ""
        Me.oRemarks.Size = New System.Drawing.Size(301, 20)
        Me.oRemarks.TabIndex = 11
        Me.oRemarks.Value = ""
        '
        'SlLabel9
        '
        Me.SlLabel9.AutoSize = True
        Me.SlLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SlLabel9.Location = New System.Drawing.Point(10, 141)
        Me.SlLabel9.Name = "SlLabel9"
        Me.SlLabel9.Size = New System.Drawing.Size(58, 13)
        Me.SlLabel9.TabIndex = 10
        Me.SlLabel9.Text = "Remarks"
        '
        'oDesignation
        '
        Me.oDesignation.AllowKeys = MIVOTOR.SLGET.AllowedKeys.Uppercase
        Me.oDesignation.BackColor = System.Drawing.Color.White
        Me.oDesignation.Cargo = 0
        Me.oDesignation.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.oDesignation.DecimalLength = 0
        Me.oDesignation.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.oDesignation.ListHeight = 0
        Me.oDesignation.Location = New System.Drawing.Point(103, 119)
        Me.oDesignation.Name = "oDesignation"
        Me.oDesignation.SaveToFld = ""
        Me.oDesignation.SetMask = Nothing
        Me.oDesignation.SetValue = ""
        Me.oDesignation.Size = New System.Drawing.Size(237, 20)
        Me.oDesignation.TabIndex = 9
        Me.oDesignation.Value = ""
        '
        'SlLabel8
        '
        Me.SlLabel8.AutoSize = True
        Me.SlLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SlLabel8.Location = New System.Drawing.Point(12, 120)
        Me.SlLabel8.Name = "SlLabel8"
        Me.SlLabel8.Size = New System.Drawing.Size(74, 13)
        Me.SlLabel8.TabIndex = 8
        Me.SlLabel8.Text = "Designation"
        '
        'oPassword
        '
        Me.oPassword.AllowKeys = MIVOTOR.SLGET.AllowedKeys.Uppercase
        Me.oPassword.BackColor = System.Drawing.Color.White
        Me.oPassword.Cargo = 0
        Me.oPassword.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.oPassword.DecimalLength = 0
        Me.oPassword.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.oPassword.ListHeight = 0
        Me.oPassword.Location = New System.Drawing.Point(103, 75)
        Me.oPassword.Name = "oPassword"
        Me.oPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.oPassword.SaveToFld = ""
        Me.oPassword.SetMask = Nothing
        Me.oPassword.SetValue = ""
        Me.oPassword.Size = New System.Drawing.Size(157, 20)
        Me.oPassword.TabIndex = 5
        Me.oPassword.Value = ""
        '
        'SlLabel3
        '
        Me.SlLabel3.AutoSize = True
        Me.SlLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SlLabel3.Location = New System.Drawing.Point(12, 78)
        Me.SlLabel3.Name = "SlLabel3"
        Me.SlLabel3.Size = New System.Drawing.Size(61, 13)
        Me.SlLabel3.TabIndex = 4
        Me.SlLabel3.Text = "Password"
        '
        'oUser
        '
        Me.oUser.AllowKeys = MIVOTOR.SLGET.AllowedKeys.Uppercase
        Me.oUser.BackColor = System.Drawing.Color.White
        Me.oUser.Cargo = 0
        Me.oUser.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.oUser.DecimalLength = 0
        Me.oUser.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.oUser.ListHeight = 0
        Me.oUser.Location = New System.Drawing.Point(103, 32)
        Me.oUser.Name = "oUser"
        Me.oUser.SaveToFld = ""
        Me.oUser.SetMask = Nothing
        Me.oUser.SetValue = ""
        Me.oUser.Size = New System.Drawing.Size(237, 20)
        Me.oUser.TabIndex = 1
        Me.oUser.Value = ""
        '
        'SlLabel2
        '
        Me.SlLabel2.AutoSize = True
        Me.SlLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SlLabel2.Location = New System.Drawing.Point(12, 32)
        Me.SlLabel2.Name = "SlLabel2"
        Me.SlLabel2.Size = New System.Drawing.Size(70, 13)
        Me.SlLabel2.TabIndex = 0
        Me.SlLabel2.Text = "User Name"
        '
        'oUserCode
        '
        Me.oUserCode.AllowKeys = MIVOTOR.SLGET.AllowedKeys.Uppercase
        Me.oUserCode.BackColor = System.Drawing.Color.White
        Me.oUserCode.Cargo = 0
        Me.oUserCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.oUserCode.DecimalLength = 0
        Me.oUserCode.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.oUserCode.ListHeight = 0
        Me.oUserCode.Location = New System.Drawing.Point(103, 53)
        Me.oUserCode.Name = "oUserCode"
        Me.oUserCode.SaveToFld = ""
        Me.oUserCode.SetMask = Nothing
        Me.oUserCode.SetValue = ""
        Me.oUserCode.Size = New System.Drawing.Size(157, 20)
        Me.oUserCode.TabIndex = 3
        Me.oUserCode.Value = ""
        '
        'SlLabel4
        '
        Me.SlLabel4.AutoSize = True
        Me.SlLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SlLabel4.Location = New System.Drawing.Point(13, 55)
        Me.SlLabel4.Name = "SlLabel4"
        Me.SlLabel4.Size = New System.Drawing.Size(67, 13)
        Me.SlLabel4.TabIndex = 2
        Me.SlLabel4.Text = "User Code"
        '
        'oTreeView
        '
        Me.oTreeView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.oTreeView.CheckBoxes = True
        Me.oTreeView.Dock = System.Windows.Forms.DockStyle.Right
        Me.oTreeView.Location = New System.Drawing.Point(505, 22)
        Me.oTreeView.Name = "oTreeView"
        Me.oTreeView.Size = New System.Drawing.Size(293, 320)
        Me.oTreeView.TabIndex = 124
        '
        'frmUserMst
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(798, 368)
        Me.Controls.Add(Me.oTreeView)
        Me.Controls.Add(Me.oUserCode)
        Me.Controls.Add(Me.SlLabel4)
        Me.Controls.Add(Me.oGroup)
        Me.Controls.Add(Me.SlLabel1)
        Me.Controls.Add(Me.oRemarks)
        Me.Controls.Add(Me.SlLabel9)
        Me.Controls.Add(Me.oDesignation)
        Me.Controls.Add(Me.SlLabel8)
        Me.Controls.Add(Me.oPassword)
        Me.Controls.Add(Me.SlLabel3)
        Me.Controls.Add(Me.oUser)
        Me.Controls.Add(Me.SlLabel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "frmUserMst"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "User Accounts"
        Me.Controls.SetChildIndex(Me.SlLabel2, 0)
        Me.Controls.SetChildIndex(Me.oUser, 0)
        Me.Controls.SetChildIndex(Me.SlLabel3, 0)
        Me.Controls.SetChildIndex(Me.oPassword, 0)
        Me.Controls.SetChildIndex(Me.SlLabel8, 0)
        Me.Controls.SetChildIndex(Me.oDesignation, 0)
        Me.Controls.SetChildIndex(Me.SlLabel9, 0)
        Me.Controls.SetChildIndex(Me.oRemarks, 0)
        Me.Controls.SetChildIndex(Me.SlLabel1, 0)
        Me.Controls.SetChildIndex(Me.oGroup, 0)
        Me.Controls.SetChildIndex(Me.cmdAdd, 0)
        Me.Controls.SetChildIndex(Me.cmdEdit, 0)
        Me.Controls.SetChildIndex(Me.cmdDelete, 0)
        Me.Controls.SetChildIndex(Me.cmdSpec, 0)
        Me.Controls.SetChildIndex(Me.cmdPrint, 0)
        Me.Controls.SetChildIndex(Me.cmdExit, 0)
        Me.Controls.SetChildIndex(Me.CmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdCancel, 0)
        Me.Controls.SetChildIndex(Me.SlLabel4, 0)
        Me.Controls.SetChildIndex(Me.oUserCode, 0)
        Me.Controls.SetChildIndex(Me.oTreeView, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents oGroup As MIVOTOR.SLGET
    Friend WithEvents SlLabel1 As MIVOTOR.SLLabel
    Friend WithEvents oRemarks As MIVOTOR.SLGET
    Friend WithEvents SlLabel9 As MIVOTOR.SLLabel
    Friend WithEvents oDesignation As MIVOTOR.SLGET
    Friend WithEvents SlLabel8 As MIVOTOR.SLLabel
    Friend WithEvents oPassword As MIVOTOR.SLGET
    Friend WithEvents SlLabel3 As MIVOTOR.SLLabel
    Friend WithEvents oUser As MIVOTOR.SLGET
    Friend WithEvents SlLabel2 As MIVOTOR.SLLabel
    Friend WithEvents oUserCode As MIVOTOR.SLGET
    Friend WithEvents SlLabel4 As MIVOTOR.SLLabel
    Friend WithEvents oTreeView As MIVOTOR.BigTreeView
End Class
