Partial Class saleordercatlog
    Inherits System.Windows.Forms.Form

    Friend WithEvents MCalendar As System.Windows.Forms.MonthCalendar
    Friend WithEvents pnl_ItemList As System.Windows.Forms.Panel
    Friend WithEvents flx_ItemList As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txt_GrdEditor As System.Windows.Forms.TextBox
    Friend WithEvents btn_Previous As System.Windows.Forms.Button
    Friend WithEvents btn_Next As System.Windows.Forms.Button
    Friend WithEvents gpBx_Entry As System.Windows.Forms.Panel
    Friend WithEvents gpBx_AddLess As System.Windows.Forms.Panel
    Friend WithEvents lbl_NetAmount As System.Windows.Forms.Label
    Friend WithEvents gbBx_Misc As System.Windows.Forms.Panel
    Friend WithEvents flx_Misc_Defalt As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnl_flxMic As System.Windows.Forms.Panel
    Friend WithEvents flx_Misc As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txt_delivery As System.Windows.Forms.TextBox
    Friend WithEvents pnl_odr_lst As System.Windows.Forms.Panel
    Friend WithEvents btn_o_ok As System.Windows.Forms.Button
    Friend WithEvents btn_o_close As System.Windows.Forms.Button
    Friend WithEvents pnl_title As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents flx_purbills As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_taka_Entry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lnklbl_msg As System.Windows.Forms.LinkLabel
    Friend WithEvents cmb_team As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_team As System.Windows.Forms.Label
    Friend WithEvents cmb_co As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_co As System.Windows.Forms.Label
    Friend WithEvents pnl_acinfo As System.Windows.Forms.Panel
    Friend WithEvents lbl_phone As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbl_trans As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbl_tin As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_pan As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LBL_BROKER As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LBL_CODE As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LBL_ADDRESS As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_party As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_pslipno As System.Windows.Forms.TextBox
    Friend WithEvents lbl_pckslp As System.Windows.Forms.Label
    Friend WithEvents TXT_ALIAS As System.Windows.Forms.TextBox
    Friend WithEvents lblCat_Type As System.Windows.Forms.Label
    Friend WithEvents CMB_RATE_LVL As System.Windows.Forms.ComboBox

End Class
