Partial Class purchasefrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Print As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents pnl_ALGrd As System.Windows.Forms.Panel
    Friend WithEvents flx_AddLess As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnl_ALTotl As System.Windows.Forms.Panel
    Friend WithEvents flx_AlTotal As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents flx_Entry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnl_flxTotal As System.Windows.Forms.Panel
    Friend WithEvents flx_ETotals As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents gpBx_Head_1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_VucherNo As System.Windows.Forms.TextBox
    Friend WithEvents txtmsk_Date As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txt_Challan As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Date As System.Windows.Forms.Label
    Friend WithEvents txt_Bill As System.Windows.Forms.TextBox
    Friend WithEvents txt_Account As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Challan As System.Windows.Forms.Label
    Friend WithEvents lbl_Voucher As System.Windows.Forms.Label
    Friend WithEvents lbl_BillNo As System.Windows.Forms.Label
    Friend WithEvents lbl_AcName As System.Windows.Forms.Label
    Friend WithEvents btn_Refresh As System.Windows.Forms.Button
    Friend WithEvents pnl_MainProcess As System.Windows.Forms.Panel
    Friend WithEvents lbl_ProText As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents txt_MainAc As System.Windows.Forms.TextBox
    Friend WithEvents lbl_PurcseAc As System.Windows.Forms.Label
    Friend WithEvents lbl_invtype As System.Windows.Forms.Label
    Friend WithEvents lbl_taxtype As System.Windows.Forms.Label
    Friend WithEvents cntxtMnuSrp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents InsertRowAtLastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertRowAthereToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClearCurrentCellDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntxtAddLessmnu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mitm_InsertLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mitm_Inserthere As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mitm_Removerow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
End Class
