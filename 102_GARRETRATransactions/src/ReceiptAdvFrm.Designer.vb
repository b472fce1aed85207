<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReceiptAdvFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gpBox_1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Destination As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Dest As System.Windows.Forms.Label
    Friend WithEvents lbl_Voucher As System.Windows.Forms.Label
    Friend WithEvents txt_Source As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Source As System.Windows.Forms.Label
    Friend WithEvents txt_Slip As System.Windows.Forms.TextBox
    Friend WithEvents txt_Voucher As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Slip As System.Windows.Forms.Label
    Friend WithEvents txtmsk_Date As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_Date As System.Windows.Forms.Label
    Friend WithEvents MCalendar As System.Windows.Forms.MonthCalendar
    Friend WithEvents gpBox_2 As System.Windows.Forms.GroupBox
    Friend WithEvents gpBox_3 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Print As System.Windows.Forms.Button
    Friend WithEvents pnl_MainProcess As System.Windows.Forms.Panel
    Friend WithEvents lbl_ProText As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents flx_Entry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_BillDetails As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tolTips As System.Windows.Forms.ToolTip
    Friend WithEvents ErrProvdr As System.Windows.Forms.ErrorProvider
    Friend WithEvents hlpProvdr As System.Windows.Forms.HelpProvider
    Friend WithEvents cmb_grd_EtryType As System.Windows.Forms.ComboBox
    Friend WithEvents txtMsk_GrdDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents flx_ETotals As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnl_BillList As System.Windows.Forms.Panel
    Friend WithEvents flx_BillList As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_Refresh As System.Windows.Forms.Button
    Friend WithEvents lbl_PatyBal As System.Windows.Forms.Label
    Friend WithEvents lbl_CustBal As System.Windows.Forms.Label
    Friend WithEvents lbl_txt_Prty_Bal As System.Windows.Forms.Label
    Friend WithEvents lbl_txt_C_Bal As System.Windows.Forms.Label
    Friend WithEvents pnl_AccList As System.Windows.Forms.Panel
    Friend WithEvents flx_AccList As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_OldBills As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents InsertRowAtLastToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InsertRowAthereToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents RemoveCurrentRowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cntxtMnuSrp As ContextMenuStrip
End Class
