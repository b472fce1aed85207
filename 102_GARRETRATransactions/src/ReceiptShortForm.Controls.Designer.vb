Partial Class ReceiptShortForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_mainac As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Slip As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Slip As System.Windows.Forms.Label
    Friend WithEvents flx_main As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_Print As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents ErrProvdr As System.Windows.Forms.ErrorProvider
    Friend WithEvents flx_bills_entries As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents msk_dt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents flx_old_recipts As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_rec_entry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lbl_bills As System.Windows.Forms.Label
    Friend WithEvents lbl_previous As System.Windows.Forms.Label
    Friend WithEvents lbl_receips As System.Windows.Forms.Label
    Friend WithEvents pnl_chbill As System.Windows.Forms.Panel
    Friend WithEvents lbl_pnlhead As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_billno As System.Windows.Forms.TextBox
    Friend WithEvents txt_cparty As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_newparty As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents txt_pcode As System.Windows.Forms.TextBox
    Friend WithEvents txt_newpartycode As System.Windows.Forms.TextBox
    Friend WithEvents DateMaskedBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_vhdt As System.Windows.Forms.Label
    Friend WithEvents txt_vno As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_acno As System.Windows.Forms.Label
    Friend WithEvents txt_acno As System.Windows.Forms.TextBox
    Friend WithEvents txt_bal As System.Windows.Forms.TextBox
    Friend WithEvents lbl_bal As System.Windows.Forms.Label
    Friend WithEvents flx_billdata As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_pre_addless As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lbl_lstbillal As System.Windows.Forms.Label
    Friend WithEvents btn_next As System.Windows.Forms.Button
    Friend WithEvents btn_prev As System.Windows.Forms.Button
    Friend WithEvents chk_movparty As System.Windows.Forms.CheckBox
End Class
