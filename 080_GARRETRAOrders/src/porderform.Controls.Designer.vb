Partial Class porderform
    Inherits System.Windows.Forms.Form

    Friend WithEvents ProGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_MainAc As System.Windows.Forms.TextBox
    Friend WithEvents lbl_PurcseAc As System.Windows.Forms.Label
    Friend WithEvents txt_Account As System.Windows.Forms.TextBox
    Friend WithEvents lbl_AcName As System.Windows.Forms.Label
    Friend WithEvents VoucherHeaderGroupBox As Infragistics.Win.Misc.UltraGroupBox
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
    Friend WithEvents ControlsGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btn_copybill As System.Windows.Forms.Button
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
    Friend WithEvents chkbx_moving As System.Windows.Forms.CheckBox
    Friend WithEvents gp_ref_vhers As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_ref_vhno As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ll_ref_vh_lister As System.Windows.Forms.LinkLabel
    Friend WithEvents gp_vhlister As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents flx_inw_vhers As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_inw_items As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ll_select As System.Windows.Forms.LinkLabel
    Friend WithEvents ll_cancel As System.Windows.Forms.LinkLabel
    Friend WithEvents txtmsk_chDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_ch_dt As System.Windows.Forms.Label
End Class
