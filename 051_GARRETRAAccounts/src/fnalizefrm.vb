' Declares a Windows Forms form's controls and cleans up its component container when the form is
' disposed. The controls include masked date inputs, a numeric editor, text boxes and labels, a
' three-page tab control, three flex grids, buttons, a progress bar, a checked combo box and four
' group boxes. Each control field is declared WithEvents, so event handlers can attach to it
' through Handles clauses. Four plain fields hold a fetch service, a MySQL connection, a grid
' column object and a string that other parts of the class share.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Validators
Imports RaldaDor.Services
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fnalizefrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even when disposing the components throws, so the
        ' form's own resources are still released.
        Try
            ' Components are disposed only on an explicit Dispose, when disposing is True; the
            ' check also skips the case where no component container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base form releases its window handle and child controls here, on both the
            ' explicit and the finalizer path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TXT_FOM_DT As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_stock As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_ac_cap As System.Windows.Forms.Label
    Friend WithEvents lbl_ac_sa As System.Windows.Forms.Label
    Friend WithEvents txt_ac_stk As System.Windows.Forms.TextBox
    Friend WithEvents txt_ac_plac As System.Windows.Forms.TextBox
    Friend WithEvents txt_ac_trmfg As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ac_plac As System.Windows.Forms.Label
    Friend WithEvents lbl_ac_tmfg As System.Windows.Forms.Label
    Friend WithEvents txt_ac_cap As System.Windows.Forms.TextBox
    Friend WithEvents btn_load As System.Windows.Forms.Button
    Friend WithEvents tc As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tp_trading As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tp_pl As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tp_bs As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents btn_final As System.Windows.Forms.Button
    Friend WithEvents flx_TRD As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lbl_hlp As System.Windows.Forms.Label
    Friend WithEvents flx_PL As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_BS As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents btn_print As System.Windows.Forms.Button
    Friend WithEvents btn_remove As System.Windows.Forms.Button
    Friend WithEvents pbar As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_pro_msg As System.Windows.Forms.Label
    Friend WithEvents lbl_errmsg As System.Windows.Forms.Label
    Friend WithEvents chk_bssum As System.Windows.Forms.CheckBox
    Friend WithEvents chkcmbCompany As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_to_date As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TXT_GP_PERC As System.Windows.Forms.TextBox
    Friend WithEvents TXT_NP_PERC As System.Windows.Forms.TextBox
    Friend WithEvents gp_3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gp_1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gp_2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gp_4 As Infragistics.Win.Misc.UltraGroupBox

    ''' <summary>
    ''' Dim at class level makes these fields Private, and because they are not WithEvents, no
    ''' Handles clause can attach to their events.
    ''' </summary>
    Dim Services As Fetch
    Dim CONN As MySqlConnection

    Dim grdcols As grdcol
    ''' <summary>
    ''' This string stays Nothing until some code assigns it.
    ''' </summary>
    Dim _CoNature As String
End Class
