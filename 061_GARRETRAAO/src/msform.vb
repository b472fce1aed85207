' Declares the designer half of a Windows form: two C1FlexGrid grids, buttons, Infragistics group
' boxes and panels, labels, a masked text box and a progress bar. It also declares private fields
' for company, user, year and posting flags, a MySQL connection and helper objects. Dispose
' releases the designer's component container before handing off to the base form.
Imports System.Data
Imports MySql.Data
Imports MySql.Data.MySqlClient


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class msform
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is still disposed even if releasing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose call. The step is skipped when
            ' disposing is False, as during finalization, or when no component container was ever
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents on each control field lets methods declared with Handles attach to that control's
    ''' events. Assigning a new control to the field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents flx_entry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_ETotals As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents btn_refresh As System.Windows.Forms.Button
    Friend WithEvents btn_print As System.Windows.Forms.Button
    Friend WithEvents gp_help As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_GrdEditor As System.Windows.Forms.TextBox
    Friend WithEvents mtex_vhdt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents probar As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_pro_msg As System.Windows.Forms.Label
    Friend WithEvents gp_ac_tips As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents pnl_ac_tip_2 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_balance As System.Windows.Forms.Label
    Friend WithEvents lbl_act_bal As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_code As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_city As System.Windows.Forms.Label
    Friend WithEvents lbl_group As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_address As System.Windows.Forms.Label
    Friend WithEvents pnl_ac_tip_1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents pic_ac_tip As System.Windows.Forms.PictureBox

    Private COMPANY_ID As Integer                                   'To Save company_id
    Private USER_ID As Integer                                      'To save user_id 
    Private AC_YEAR As String
    Private EPT_ID As Integer
    Private MENU_TYPE As Integer
    Private MENU_TYPE_REAL As Integer
    Private SINGLE_ACCOUNT_POSTING As Boolean
    Private ROUNDOFF_NET_AMT As Boolean
    Private SCREENWIDTH As Integer
    Private ACCOUNT_POST As Boolean
    Private BCKCOLOR As Color
    Private CASH_SALE As Boolean


    'Create table for Billtransactions
    Private DTBLE_BTRANS_SCHEMA As DataTable
    'Declaring Objects of ClassModules

    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Nothing shown here creates or opens this connection, so it stays Nothing until it is
    ''' assigned.
    ''' </summary>
    Private CONN As MySql.Data.MySqlClient.MySqlConnection
    Private LOADED_FRM_LEDGER As Boolean

    ''' <summary>
    ''' These helper objects start as Nothing and must be assigned before any of their members is
    ''' called.
    ''' </summary>
    Private EvaluatEv As ExpressionEv.ComputeExpressions
    Private _COMNFNC As GARRETRA.Common.comfunc
    Private validator As GARRETRA.Validators.verify

End Class
