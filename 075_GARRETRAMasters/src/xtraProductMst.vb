' Declares the controls and working state of a DevExpress product-master form, and releases the
' form's component container when the form is disposed. The fields hold a MySQL connection, helper
' objects and editing flags. None of them has an initial value, so any code that uses them must
' assign them first.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraProductMst
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose, not from finalization, and only
        ' when it exists, since the field has no initializer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not disposing is True, so the base XtraForm always gets to release its
        ' own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any Handles clause in this class attach to these controls' events, and
    ''' Friend exposes the controls to the rest of the assembly.
    ''' </summary>
    Friend WithEvents BTN_DEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl27 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CHK_INCL_TAX As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CHK_SHW_STK As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CMB_KFC As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LBL_KFC As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CHK_USE_BATCH As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents TXT_SCR2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl29 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SCR1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl28 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SCR3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl30 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SCR4 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl31 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SCR5 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl32 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_SUBITEM As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl

    Private mysql_conn As MySqlConnection
    Private services As RaldaDor.Services.Fetch
    Private comon_fuctn As GARRETRA.Common.comfunc
    Private ctrl_bind As GARRETRA.Common.ControlBindings
    Private image_path As String
    Private company_id As Integer
    Private ac_year As String
    Private app_options As GARRETRA.Options.GetOption
    Private manage_uniq_product As Integer

    ''' <summary>
    ''' A class-level Dim is Private by default. The Booleans start as False and the Integer as 0.
    ''' </summary>
    Dim block_text_change_loading As Boolean
    Dim edit_mode As Boolean
    Dim selected_img_file As String
    Dim state_code As Integer
    Dim flxcol As flxcols

End Class
