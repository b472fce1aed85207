Partial Class ledgerform
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_ref As System.Windows.Forms.Label
    Friend WithEvents lbl_acc As System.Windows.Forms.Label
    Friend WithEvents mtxt_frmdt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_todt As System.Windows.Forms.Label
    Friend WithEvents lbl_frmdt As System.Windows.Forms.Label
    Friend WithEvents mtxt_todt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents gpbx_subfltr As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_sf_type As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_cst_colflr As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_colms As System.Windows.Forms.Label
    Friend WithEvents gpbx_filter As System.Windows.Forms.GroupBox
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_print As System.Windows.Forms.Button
    Friend WithEvents btn_export As System.Windows.Forms.Button
    Friend WithEvents btn_show As System.Windows.Forms.Button
    Friend WithEvents flx_ledger As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_tot_ledger As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cmb_acc As System.Windows.Forms.ComboBox
    Friend WithEvents txt_refac As System.Windows.Forms.TextBox
    Friend WithEvents dm As Infragistics.Win.UltraWinDock.UltraDockManager
    Friend WithEvents _ledgerformAutoHideControl As Infragistics.Win.UltraWinDock.AutoHideControl
    Friend WithEvents _ledgerformUnpinnedTabAreaBottom As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ledgerformUnpinnedTabAreaTop As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ledgerformUnpinnedTabAreaRight As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ledgerformUnpinnedTabAreaLeft As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents pnl_filters As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents pnl_Nvigator As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents WindowDockingArea3 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents DockableWindow3 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents WindowDockingArea2 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents DockableWindow2 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents WindowDockingArea1 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents DockableWindow1 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents flx_co As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cmb_year As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_mf_OK As System.Windows.Forms.Button
    Friend WithEvents flx_nav As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents mtxt_cldt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btn_fixing As System.Windows.Forms.Button
    Friend WithEvents gpbx_process As System.Windows.Forms.GroupBox
    Friend WithEvents probar As System.Windows.Forms.ProgressBar

End Class
