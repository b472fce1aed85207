<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintSamples
    Inherits MIVOTOR.ParamDlg

    Private Services As RaldaDor.Services.Fetch
    Private conn As MySql.Data.MySqlClient.MySqlConnection
    Private sRepName As String
    Private dtPrit As System.Data.DataTable

    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkCompany As System.Windows.Forms.CheckBox
    Friend WithEvents chkCompAddr As System.Windows.Forms.CheckBox
    Friend WithEvents chkDoublePrint As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPrint As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpPrintBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents cmbName As System.Windows.Forms.ComboBox
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents rtHeader As System.Windows.Forms.RichTextBox
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents rtDetails As System.Windows.Forms.RichTextBox
    Friend WithEvents rtDetMaster As System.Windows.Forms.RichTextBox
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents rtFooter As System.Windows.Forms.RichTextBox
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents rtTermsCond As System.Windows.Forms.RichTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmPrintType As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsm_PRN_BOLD_START As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_PRN_BOLD_END As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_PRN_ENLARGE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_PRN_NORMAL_E As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_PRN_CONDENSE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_PRN_NORMAL_C As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_PRN_ELITE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_PRN_NORMAL_EL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_PRN_DBL_HT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_PRN_NORMAL_DBL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms_Space As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_PrintType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_detls As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_Masters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents tsm_Padr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_padl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_Replicate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtItemPrint As MIVOTOR.txts
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtSubItemPrintHorz As MIVOTOR.txts
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents rtSubItemDet As System.Windows.Forms.RichTextBox
    Friend WithEvents rtSubItemHeader As System.Windows.Forms.RichTextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents rtSubItemFooter As System.Windows.Forms.RichTextBox
    Friend WithEvents txtSubItemPrintVert As MIVOTOR.txts
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents tsm_SubDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AddLess As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnExplore As System.Windows.Forms.Button
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btnViewImage As System.Windows.Forms.Button
    Friend WithEvents tsm_RupeesToWord As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_CenterPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TranscationInvetoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JournalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReceiptPaymentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnClearImage As Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents rtAddLess As System.Windows.Forms.RichTextBox
    Friend WithEvents chkPrintAddLess0 As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents rtItemTotal As System.Windows.Forms.RichTextBox
    Friend WithEvents chkLeaveItemSpace As System.Windows.Forms.CheckBox
    Friend WithEvents chkSumAfterEachAddLess As System.Windows.Forms.CheckBox
    Friend WithEvents tsm_JournalMaster As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_JournalDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RecipetMaster As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ReceiptPaymentDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_Transcation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_Inventory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_SubOutwardDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_SubInwardDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_iif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BACKSPACE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtPageEject As System.Windows.Forms.TextBox
    Friend WithEvents chkLandspace As System.Windows.Forms.CheckBox
    Friend WithEvents tsm_ProductionMst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label24 As Label
    Friend WithEvents txtItemPrintHoriz As MIVOTOR.txts
    Friend WithEvents txtSize As TextBox
    Friend WithEvents tsm_AccountMst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_Line As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkTrim As System.Windows.Forms.CheckBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents rtDistinctDetails As System.Windows.Forms.RichTextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents chkPrintDocument As System.Windows.Forms.CheckBox
    Friend WithEvents chkLeaveItemDetailsSpace As System.Windows.Forms.CheckBox
    Friend WithEvents rbUnChecked As RadioButton
    Friend WithEvents rbchecked As RadioButton
    Friend WithEvents rbAll As RadioButton
    Friend WithEvents tsm_salespursumm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkBillDet As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents txtTransId As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
End Class
