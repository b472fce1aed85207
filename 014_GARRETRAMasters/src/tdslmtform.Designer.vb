<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class tdslmtform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(tdslmtform))
        Me.lblAccount_Name = New System.Windows.Forms.Label()
        Me.TxtAccount_Name = New System.Windows.Forms.TextBox()
        Me.lblCertif_No = New System.Windows.Forms.Label()
        Me.TxtCertif_No = New System.Windows.Forms.TextBox()
        Me.lblCertif_Amount = New System.Windows.Forms.Label()
        Me.lblcertif_Rate = New System.Windows.Forms.Label()
        Me.NumTds_Rate = New C1.Win.C1Input.C1NumericEdit()
        Me.NumTds_Amount = New C1.Win.C1Input.C1NumericEdit()
        Me.msktxtTo_Date = New System.Windows.Forms.MaskedTextBox()
        Me.msktxtFrom_Date = New System.Windows.Forms.MaskedTextBox()
        Me.lblTo_Date = New System.Windows.Forms.Label()
        Me.lblFrom_Date = New System.Windows.Forms.Label()
        Me.Btn_Save = New System.Windows.Forms.Button()
        Me.Btn_Close = New System.Windows.Forms.Button()
        Me.grpboxTds_Limit = New Infragistics.Win.Misc.UltraGroupBox()
        CType(Me.NumTds_Rate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumTds_Amount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpboxTds_Limit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpboxTds_Limit.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblAccount_Name
        '
        Me.lblAccount_Name.AutoSize = True
        Me.lblAccount_Name.BackColor = System.Drawing.Color.Transparent
        Me.lblAccount_Name.Location = New System.Drawing.Point(13, 25)
        Me.lblAccount_Name.Name = "lblAccount_Name"
        Me.lblAccount_Name.Size = New System.Drawing.Size(92, 14)
        Me.lblAccount_Name.TabIndex = 0
        Me.lblAccount_Name.Text = "Account Name:"
        '
        'TxtAccount_Name
        '
        Me.TxtAccount_Name.Location = New System.Drawing.Point(109, 21)
        Me.TxtAccount_Name.Name = "TxtAccount_Name"
        Me.TxtAccount_Name.Size = New System.Drawing.Size(313, 22)
        Me.TxtAccount_Name.TabIndex = 0
        '
        'lblCertif_No
        '
        Me.lblCertif_No.AutoSize = True
        Me.lblCertif_No.BackColor = System.Drawing.Color.Transparent
        Me.lblCertif_No.Location = New System.Drawing.Point(13, 50)
        Me.lblCertif_No.Name = "lblCertif_No"
        Me.lblCertif_No.Size = New System.Drawing.Size(85, 14)
        Me.lblCertif_No.TabIndex = 2
        Me.lblCertif_No.Text = "Certificate No:"
        '
        'TxtCertif_No
        '
        Me.TxtCertif_No.Location = New System.Drawing.Point(109, 47)
        Me.TxtCertif_No.Name = "TxtCertif_No"
        Me.TxtCertif_No.Size = New System.Drawing.Size(313, 22)
        Me.TxtCertif_No.TabIndex = 1
        '
        'lblCertif_Amount
        '
        Me.lblCertif_Amount.AutoSize = True
        Me.lblCertif_Amount.BackColor = System.Drawing.Color.Transparent
        Me.lblCertif_Amount.Location = New System.Drawing.Point(13, 78)
        Me.lblCertif_Amount.Name = "lblCertif_Amount"
        Me.lblCertif_Amount.Size = New System.Drawing.Size(55, 14)
        Me.lblCertif_Amount.TabIndex = 4
        Me.lblCertif_Amount.Text = "Amount:"
        '
        'lblcertif_Rate
        '
        Me.lblcertif_Rate.AutoSize = True
        Me.lblcertif_Rate.BackColor = System.Drawing.Color.Transparent
        Me.lblcertif_Rate.Location = New System.Drawing.Point(235, 78)
        Me.lblcertif_Rate.Name = "lblcertif_Rate"
        Me.lblcertif_Rate.Size = New System.Drawing.Size(36, 14)
        Me.lblcertif_Rate.TabIndex = 6
        Me.lblcertif_Rate.Text = "Rate:"
        '
        'NumTds_Rate
        '
        Me.NumTds_Rate.DisplayFormat.Inherit = CType(214, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumTds_Rate.DisplayFormat.NullText = "0"
        Me.NumTds_Rate.FormatType = CType(2, C1.Win.C1Input.FormatTypeEnum)
        Me.NumTds_Rate.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.NumTds_Rate.Location = New System.Drawing.Point(314, 75)
        Me.NumTds_Rate.Name = "NumTds_Rate"
        Me.NumTds_Rate.Size = New System.Drawing.Size(108, 20)
        Me.NumTds_Rate.TabIndex = 3
        Me.NumTds_Rate.Tag = Nothing
        Me.NumTds_Rate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumTds_Rate.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'NumTds_Amount
        '
        Me.NumTds_Amount.DisplayFormat.Inherit = CType(214, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumTds_Amount.DisplayFormat.NullText = "0"
        Me.NumTds_Amount.FormatType = CType(2, C1.Win.C1Input.FormatTypeEnum)
        Me.NumTds_Amount.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.NumTds_Amount.Location = New System.Drawing.Point(111, 75)
        Me.NumTds_Amount.Name = "NumTds_Amount"
        Me.NumTds_Amount.Size = New System.Drawing.Size(95, 20)
        Me.NumTds_Amount.TabIndex = 2
        Me.NumTds_Amount.Tag = Nothing
        Me.NumTds_Amount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumTds_Amount.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'msktxtTo_Date
        '
        Me.msktxtTo_Date.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.msktxtTo_Date.Location = New System.Drawing.Point(314, 106)
        Me.msktxtTo_Date.Mask = "00/00/0000"
        Me.msktxtTo_Date.Name = "msktxtTo_Date"
        Me.msktxtTo_Date.Size = New System.Drawing.Size(108, 22)
        Me.msktxtTo_Date.TabIndex = 5
        Me.msktxtTo_Date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.msktxtTo_Date.ValidatingType = GetType(Date)
        '
        'msktxtFrom_Date
        '
        Me.msktxtFrom_Date.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.msktxtFrom_Date.Location = New System.Drawing.Point(109, 106)
        Me.msktxtFrom_Date.Mask = "00/00/0000"
        Me.msktxtFrom_Date.Name = "msktxtFrom_Date"
        Me.msktxtFrom_Date.Size = New System.Drawing.Size(97, 22)
        Me.msktxtFrom_Date.TabIndex = 4
        Me.msktxtFrom_Date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.msktxtFrom_Date.ValidatingType = GetType(Date)
        '
        'lblTo_Date
        '
        Me.lblTo_Date.AutoSize = True
        Me.lblTo_Date.BackColor = System.Drawing.Color.Transparent
        Me.lblTo_Date.Location = New System.Drawing.Point(235, 109)
        Me.lblTo_Date.Name = "lblTo_Date"
        Me.lblTo_Date.Size = New System.Drawing.Size(56, 14)
        Me.lblTo_Date.TabIndex = 9
        Me.lblTo_Date.Text = "To Date:"
        '
        'lblFrom_Date
        '
        Me.lblFrom_Date.AutoSize = True
        Me.lblFrom_Date.BackColor = System.Drawing.Color.Transparent
        Me.lblFrom_Date.Location = New System.Drawing.Point(13, 109)
        Me.lblFrom_Date.Name = "lblFrom_Date"
        Me.lblFrom_Date.Size = New System.Drawing.Size(68, 14)
        Me.lblFrom_Date.TabIndex = 8
        Me.lblFrom_Date.Text = "From Date:"
        '
        'Btn_Save
        '
        Me.Btn_Save.Location = New System.Drawing.Point(205, 145)
        Me.Btn_Save.Name = "Btn_Save"
        Me.Btn_Save.Size = New System.Drawing.Size(114, 30)
        Me.Btn_Save.TabIndex = 1
        Me.Btn_Save.Text = "&Save [Ctrl+S]"
        Me.Btn_Save.UseVisualStyleBackColor = True
        '
        'Btn_Close
        '
        Me.Btn_Close.Location = New System.Drawing.Point(321, 145)
        Me.Btn_Close.Name = "Btn_Close"
        Me.Btn_Close.Size = New System.Drawing.Size(114, 30)
        Me.Btn_Close.TabIndex = 2
        Me.Btn_Close.Text = "&Close [F9]"
        Me.Btn_Close.UseVisualStyleBackColor = True
        '
        'grpboxTds_Limit
        '
        Me.grpboxTds_Limit.Controls.Add(Me.NumTds_Rate)
        Me.grpboxTds_Limit.Controls.Add(Me.TxtCertif_No)
        Me.grpboxTds_Limit.Controls.Add(Me.NumTds_Amount)
        Me.grpboxTds_Limit.Controls.Add(Me.lblCertif_Amount)
        Me.grpboxTds_Limit.Controls.Add(Me.msktxtTo_Date)
        Me.grpboxTds_Limit.Controls.Add(Me.lblCertif_No)
        Me.grpboxTds_Limit.Controls.Add(Me.msktxtFrom_Date)
        Me.grpboxTds_Limit.Controls.Add(Me.lblcertif_Rate)
        Me.grpboxTds_Limit.Controls.Add(Me.lblTo_Date)
        Me.grpboxTds_Limit.Controls.Add(Me.TxtAccount_Name)
        Me.grpboxTds_Limit.Controls.Add(Me.lblFrom_Date)
        Me.grpboxTds_Limit.Controls.Add(Me.lblAccount_Name)
        Me.grpboxTds_Limit.Location = New System.Drawing.Point(1, 1)
        Me.grpboxTds_Limit.Name = "grpboxTds_Limit"
        Me.grpboxTds_Limit.Size = New System.Drawing.Size(434, 142)
        Me.grpboxTds_Limit.TabIndex = 0
        Me.grpboxTds_Limit.Text = "TDS Limit Entry"
        Me.grpboxTds_Limit.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'tdslmtform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 177)
        Me.Controls.Add(Me.grpboxTds_Limit)
        Me.Controls.Add(Me.Btn_Close)
        Me.Controls.Add(Me.Btn_Save)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "tdslmtform"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmTdsLimit"
        CType(Me.NumTds_Rate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumTds_Amount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpboxTds_Limit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpboxTds_Limit.ResumeLayout(False)
        Me.grpboxTds_Limit.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblAccount_Name As System.Windows.Forms.Label
    Friend WithEvents TxtAccount_Name As System.Windows.Forms.TextBox
    Friend WithEvents lblCertif_No As System.Windows.Forms.Label
    Friend WithEvents TxtCertif_No As System.Windows.Forms.TextBox
    Friend WithEvents lblCertif_Amount As System.Windows.Forms.Label
    Friend WithEvents lblcertif_Rate As System.Windows.Forms.Label
    Friend WithEvents msktxtFrom_Date As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblTo_Date As System.Windows.Forms.Label
    Friend WithEvents lblFrom_Date As System.Windows.Forms.Label
    Friend WithEvents msktxtTo_Date As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Btn_Save As System.Windows.Forms.Button
    Friend WithEvents Btn_Close As System.Windows.Forms.Button
    Friend WithEvents NumTds_Rate As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents NumTds_Amount As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents grpboxTds_Limit As Infragistics.Win.Misc.UltraGroupBox
End Class
