Partial Class ledgerform
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents lbl_promsg As System.Windows.Forms.Label
    Friend WithEvents pnl_trans As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents WindowDockingArea4 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents flx_trans As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cms_ledger As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsm_load As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_billitm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_relod As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents flx_trans_tot As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents rb_cosel_actve As System.Windows.Forms.RadioButton
    Friend WithEvents rb_cosel_all As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_seachtxt As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmb_sech_cols As System.Windows.Forms.ComboBox
    Friend WithEvents gp_find As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkbx_hlight As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_fnd_resut As System.Windows.Forms.Label
    Friend WithEvents lbl_find_hlp As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rb_fullmatch As System.Windows.Forms.RadioButton
    Friend WithEvents rb_contains As System.Windows.Forms.RadioButton
    Friend WithEvents btn_prev As System.Windows.Forms.Button
    Friend WithEvents btn_next As System.Windows.Forms.Button
    Friend WithEvents txt_transport As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_lrdt As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_lr As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_broker As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_caseno As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chk_summery As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsm_put_clearing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gp_clearing As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_cdt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents rb_cldt_auto As System.Windows.Forms.RadioButton
    Friend WithEvents rb_cdt_fix As System.Windows.Forms.RadioButton
    Friend WithEvents btn_cdt_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cdt_close As System.Windows.Forms.Button
    Friend WithEvents pbar_cl_dt As System.Windows.Forms.ProgressBar
    Friend WithEvents chk_tick As System.Windows.Forms.CheckBox
    Friend WithEvents rb_rem_cldt As System.Windows.Forms.RadioButton
    Friend WithEvents btn_put_cldt As System.Windows.Forms.RadioButton
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents gp_columns As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btn_col_ok As System.Windows.Forms.Button
    Friend WithEvents FLX_PRO As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsm_shcol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
#End Region
End Class
