Partial Class sorderform
    Inherits System.Windows.Forms.Form

    Friend WithEvents gp_pro As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_MainAc As System.Windows.Forms.TextBox
    Friend WithEvents lbl_PurcseAc As System.Windows.Forms.Label
    Friend WithEvents txt_Account As System.Windows.Forms.TextBox
    Friend WithEvents lbl_AcName As System.Windows.Forms.Label
    Friend WithEvents gp_vhr As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lbl_vhr As System.Windows.Forms.Label
    Friend WithEvents txt_VucherNo As System.Windows.Forms.TextBox
    Friend WithEvents gp_chlan As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtmsk_Date As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_bil_dt As System.Windows.Forms.Label
    Friend WithEvents txt_bill As System.Windows.Forms.TextBox
    Friend WithEvents lbl_bill As System.Windows.Forms.Label
    Friend WithEvents gp_entry As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents flx_Entry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_ETotals As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents gp_ctrls As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btn_copyImage As System.Windows.Forms.Button
    Friend WithEvents btn_Refresh As System.Windows.Forms.Button
    Friend WithEvents btn_Print As System.Windows.Forms.Button
    Friend WithEvents btn_Previous As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Next As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents pic_proc As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_process As System.Windows.Forms.Label
    Friend WithEvents txt_GrdEditor As System.Windows.Forms.TextBox
    Friend WithEvents pnl_ItemList As System.Windows.Forms.Panel
    Friend WithEvents flx_ItemList As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ErrProvdr As System.Windows.Forms.ErrorProvider
    Friend WithEvents gp_others As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_remarks As System.Windows.Forms.TextBox
    Friend WithEvents chkbx_moving As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_remark As System.Windows.Forms.Label
    Friend WithEvents gp_rlevels As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmb_ratelvl As System.Windows.Forms.ComboBox
    Friend WithEvents gp_despatch As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_desti As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmb_transport As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt_netamt As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lbl_netamt As System.Windows.Forms.Label
    Friend WithEvents cmb_haste As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_broker As System.Windows.Forms.TextBox

End Class
