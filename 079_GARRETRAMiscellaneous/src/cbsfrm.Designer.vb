Imports GARRETRA.Validators
Imports GARRETRA.Common.comfunc


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class cbsfrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_party As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_bill As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_status As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_bd As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_netamt As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_remak As System.Windows.Forms.TextBox
    Friend WithEvents lbl_payd As System.Windows.Forms.Label
    Friend WithEvents numedtamt As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtmsk_Date As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents chkstst As System.Windows.Forms.CheckBox
    Friend WithEvents txt_bal As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_trgp As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents txt_rg As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents txt_tal As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents tabCtrl As System.Windows.Forms.TabControl
    Friend WithEvents tp_bills As System.Windows.Forms.TabPage
    Friend WithEvents lbl_rgd As System.Windows.Forms.Label
    Friend WithEvents lbl_ald As System.Windows.Forms.Label
    Friend WithEvents flxal As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmb_postjv As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_post As System.Windows.Forms.Label
    Friend WithEvents lnklbl_hist As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_paid As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_stst_msg As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TXT_BROKER As System.Windows.Forms.TextBox
    Friend WithEvents TXT_OLD_PART As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CHK_STK_CLEAR As System.Windows.Forms.CheckBox
    Friend WithEvents tp_jobpend As System.Windows.Forms.TabPage
    Friend WithEvents pbarJob As System.Windows.Forms.ProgressBar
    Friend WithEvents btnjobWoff As System.Windows.Forms.Button
    Friend WithEvents btnjbLoad As System.Windows.Forms.Button
    Friend WithEvents chkJobSel As System.Windows.Forms.CheckBox
    Friend WithEvents txtjobParty As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbMenu As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents flxJob As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CMB_HASTE As System.Windows.Forms.ComboBox
    Friend WithEvents LBL_BDT As System.Windows.Forms.Label
    Friend WithEvents TXT_BOOK As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TXT_DCNOTE As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtTDS As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_all As System.Windows.Forms.RadioButton
    Friend WithEvents rb_salesreturn As System.Windows.Forms.RadioButton
    Friend WithEvents rb_purc As System.Windows.Forms.RadioButton
    Friend WithEvents rb_sales As System.Windows.Forms.RadioButton
    Friend WithEvents txtBrokDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtBrokerage As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents CHK_2B_CLEAR As System.Windows.Forms.CheckBox

    Dim COMPANYID As Integer
    Private Services As RaldaDor.Services.Fetch
    Dim conn As MySql.Data.MySqlClient.MySqlConnection
    Private STATUS As String

    Private _UserID As Integer

    Private fcolentry As fentry
    Private jobCols As jobCol
    Private COMPANY_DESIMALS_FORMAT As String

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
