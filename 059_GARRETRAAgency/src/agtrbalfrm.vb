' Declares one part of a Windows Forms form class: its Dispose override, its controls held as
' WithEvents fields, and private state for a MySQL connection, five DataTables, company and year
' values, a user id and a print helper. Nothing runs here except disposal. Every state field
' starts as Nothing or 0 until some code assigns it.
Imports MIVOTOR.iString_Validator.Istring
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators.verify
Imports MIVOTOR.iString_Validator
Imports GARRETRA.Users.Manager
Imports RaldaDor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class agtrbalfrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call, where disposing is True, and
        ' only if it was created. On the finalizer path, managed objects are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call comes last, so the container's components are released before the form's
        ' own handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class attach to these controls. Assigning a new
    ''' instance to a field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents chkbx_woop As System.Windows.Forms.CheckBox
    Friend WithEvents pnl_proce As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_names As System.Windows.Forms.Label
    Friend WithEvents probar As System.Windows.Forms.ProgressBar
    Friend WithEvents pnl_filters As System.Windows.Forms.Panel
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents pnl_f_head As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkbx_setdefault As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Three C1FlexGrid grids are declared: flx_filters, flx_cos and flxtrbal.
    ''' </summary>
    Friend WithEvents flx_filters As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents chkbx_selall As System.Windows.Forms.CheckBox
    Friend WithEvents ll_filters As System.Windows.Forms.LinkLabel
    Friend WithEvents rb_gcontseach As System.Windows.Forms.RadioButton
    Friend WithEvents rb_all As System.Windows.Forms.RadioButton
    Friend WithEvents txt_csearch As System.Windows.Forms.TextBox
    Friend WithEvents btn_load As System.Windows.Forms.Button
    Friend WithEvents cms_options As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsm_showLedger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_cngacgrp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TTMNGR As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btn_export As System.Windows.Forms.Button
    Friend WithEvents lbl_message As System.Windows.Forms.Label
    Friend WithEvents chkbx_summall As System.Windows.Forms.CheckBox
    Friend WithEvents flx_cos As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flxtrbal As C1.Win.C1FlexGrid.C1FlexGrid

    Dim bgrdCols As GrdCol

    Dim filtercol As filterGrd

    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' The connection is not in the components container, so the Dispose override above does not
    ''' release it.
    ''' </summary>
    Dim conn As MySql.Data.MySqlClient.MySqlConnection
    Dim validator As GARRETRA.Validators.verify
    ''' <summary>
    ''' These Integer fields read 0 until assigned.
    ''' </summary>
    Dim iCompanyID As Integer
    Dim iAcFromDateYear As Integer
    Dim iAcToDateYear As Integer
    Dim sAcYear As String
    ''' <summary>
    ''' These DataTables stay Nothing until filled, so reading them earlier throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim DTBLE_TRIAL As DataTable
    Dim DTBLE_GROUPS As DataTable
    Dim DTBLE_AC_DISTINT As DataTable
    Dim DTBLE_AC_BALANCE As DataTable
    Dim DTBLE_OPENING As DataTable
    Dim COMPANY_DESIMALS_FORMAT As String
    Dim USER_ID As Integer
    Dim oPrint As MIVOTOR.DosPrint
    Dim COMPANY_IDS As String
    Dim DTBLE_COMPANY As DataTable


End Class
