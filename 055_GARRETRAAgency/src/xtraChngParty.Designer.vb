Partial Class xtraChngParty
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents TXT_OLD As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_NEW As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BTN_CHANGE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend LBL_OLD As DevExpress.XtraEditors.LabelControl
    Friend LBL_NEW As DevExpress.XtraEditors.LabelControl
    Friend LBL_MSG As DevExpress.XtraEditors.LabelControl

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.LBL_OLD = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_NEW = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_OLD = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_NEW = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_CHANGE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        Me.LBL_OLD.Location = New System.Drawing.Point(12, 15)
        Me.LBL_OLD.Text = "Party [Enter]:"
        Me.TXT_OLD.Location = New System.Drawing.Point(110, 12)
        Me.TXT_OLD.Size = New System.Drawing.Size(300, 20)
        Me.LBL_NEW.Location = New System.Drawing.Point(12, 45)
        Me.LBL_NEW.Text = "Change to [Enter]:"
        Me.TXT_NEW.Location = New System.Drawing.Point(110, 42)
        Me.TXT_NEW.Size = New System.Drawing.Size(300, 20)
        Me.LBL_MSG.Location = New System.Drawing.Point(12, 80)
        Me.BTN_CHANGE.Location = New System.Drawing.Point(230, 75)
        Me.BTN_CHANGE.Size = New System.Drawing.Size(85, 25)
        Me.BTN_CHANGE.Text = "Change"
        Me.BTN_CHANGE.Enabled = False
        Me.BTN_CLOSE.Location = New System.Drawing.Point(325, 75)
        Me.BTN_CLOSE.Size = New System.Drawing.Size(85, 25)
        Me.BTN_CLOSE.Text = "Close"
        Me.ClientSize = New System.Drawing.Size(424, 112)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_OLD, Me.TXT_OLD, Me.LBL_NEW, Me.TXT_NEW, Me.LBL_MSG, Me.BTN_CHANGE, Me.BTN_CLOSE})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
End Class
