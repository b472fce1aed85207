' Declares a Windows Forms form's controls and working state, and releases them on disposal. The
' controls include group boxes, combo boxes, three flex grids, masked and plain text boxes,
' checkboxes, buttons and a progress bar. Each is declared WithEvents, so handler methods can
' attach to it through Handles clauses. Private fields hold a MySQL connection, a validator, a
' company table, identifiers and Double totals for the form's other code. Dispose frees the
' designer's component container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class intrep2Sform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer-owned container for non-visual components; Dispose frees it only when it is not
    ''' Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gp_main As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gp_filters As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gp_intrep As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lbl_account As System.Windows.Forms.Label
    Friend WithEvents cmb_comp As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_comp As System.Windows.Forms.Label
    ''' <summary>
    ''' Three C1FlexGrid grids that share the form and are each declared separately.
    ''' </summary>
    Friend WithEvents flx_net_tot As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_gnd_tot As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx As C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>
    ''' MaskedTextBox fields constrain typed input to their mask, and each is paired with a label.
    ''' </summary>
    Friend WithEvents txt_to_dt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_to_dt As System.Windows.Forms.Label
    Friend WithEvents txt_frm_dt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_frm_dt As System.Windows.Forms.Label
    Friend WithEvents cmb_type As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_type As System.Windows.Forms.Label
    Friend WithEvents chk_sday_fm_bill As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_Rate As System.Windows.Forms.Label
    Friend WithEvents lbl_days As System.Windows.Forms.Label
    Friend WithEvents lbl_sdays As System.Windows.Forms.Label
    Friend WithEvents btn_show As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_print As System.Windows.Forms.Button
    ''' <summary>
    ''' Progress bar and message label, available to show status while work runs.
    ''' </summary>
    Friend WithEvents pbar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents lbl_pro_msg As System.Windows.Forms.Label
    Friend WithEvents txt_account As System.Windows.Forms.TextBox
    Friend WithEvents txt_days As System.Windows.Forms.TextBox
    Friend WithEvents txt_Rate As System.Windows.Forms.TextBox
    Friend WithEvents txt_sdays As System.Windows.Forms.TextBox
    Friend WithEvents lbl_IntAcc As System.Windows.Forms.Label
    Friend WithEvents txtIntAcc As System.Windows.Forms.TextBox
    Friend WithEvents txtTDSAC As System.Windows.Forms.TextBox
    Friend WithEvents lbl_txtTDSAC As System.Windows.Forms.Label
    Friend WithEvents txtTDS_perc As System.Windows.Forms.TextBox
    Friend WithEvents lbl_TDS_perc As System.Windows.Forms.Label
    Friend WithEvents txtTDSLimit As System.Windows.Forms.TextBox
    Friend WithEvents lbl_TDSLimit As System.Windows.Forms.Label
    Friend WithEvents btnJournal As System.Windows.Forms.Button
    Friend WithEvents txt_extradays As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    Friend WithEvents CHK_LESS_SDAYS As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_SHOW_PRODUCT As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_SHOW_REFACRMK As System.Windows.Forms.CheckBox

    Friend WithEvents CHK_ADD_EXDYSWSIDEDYS As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_CLRNG_DT As System.Windows.Forms.CheckBox

    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Only declared here, so it stays Nothing until some code assigns and opens it.
    ''' </summary>
    Dim CONN As MySql.Data.MySqlClient.MySqlConnection
    Dim validator As GARRETRA.Validators.verify   'Validator initialization
    Dim DTBLE_COMPANY As DataTable 'data table for account latest date search
    Dim COMPANY_ID As Integer      'temporary company id holder
    Dim USER_ID As Integer         'holds  value of login user id
    Dim AC_YEAR As String          'holds  value of login user account year
    Dim PARTY_ADDRESS As String

    ''' <summary>
    ''' Double fields start at 0.0 until assigned.
    ''' </summary>
    Dim _INT_AMT As Double
    Dim _TDS_AMT As Double
    Dim _TDS_ON_AMT As Double
    Dim _INT_ON_AMT As Double
    ''' <summary>
    ''' Integer fields start at 0 until assigned, as do from_menutype and To_menutype.
    ''' </summary>
    Dim _MENU_TYPE As Integer
    Dim _dSalesTotal As Double
    Dim grdcol As grdcols
    Dim _ComnFunc As GARRETRA.Common.comfunc
    ''' <summary>
    ''' Starts False; the name is used as it stands.
    ''' </summary>
    Dim IsthisAgnecy As Boolean
    Dim parent_account_table As String 'holds type_master_account id of accounts 
    Dim from_menutype As Integer
    Dim To_menutype As Integer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally runs MyBase.Dispose even if components.Dispose throws.
        Try
            ' When disposing is False, other managed objects are left untouched, and AndAlso keeps
            ' a Nothing container from being dereferenced.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
