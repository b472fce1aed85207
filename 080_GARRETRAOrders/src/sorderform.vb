' Declares the designer half of a partial Windows Forms form for order entry. It holds the form's
' child controls, private fields for connection, session, option and editing state, and a Dispose
' override. The controls are declared WithEvents so that handlers in the class can attach to their
' events through Handles clauses. Dispose frees the designer's component container before passing
' control to the base form.
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.INF
Imports GARRETRA.Common.COM
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports Infragistics.Win
Imports System.Data.SqlClient
Imports ExpressionEv

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class sorderform
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The controls mix standard Windows Forms, Infragistics and DevExpress types, so each one is
    ''' declared with its full type name. Changing a type here changes which events and properties
    ''' the handlers can use.
    ''' </summary>
    Friend WithEvents productGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents voucherGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents voucherLabel As System.Windows.Forms.Label
    Friend WithEvents billDateLabel As System.Windows.Forms.Label
    Friend WithEvents controlsGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_order As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gp_salesman As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CMB_SALESMAN As System.Windows.Forms.ComboBox
    Friend WithEvents TXT_WITHPARCEL As System.Windows.Forms.TextBox
    Friend WithEvents LBL_WITHPARCEL As System.Windows.Forms.Label
    Friend WithEvents TXT_BILLPARTY As System.Windows.Forms.TextBox
    Friend WithEvents LBL_BILLPARTY As System.Windows.Forms.Label
    Friend WithEvents rb_type As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents CHK_CLR_ITMS As System.Windows.Forms.CheckBox
    Friend WithEvents UGP_CAT As Infragistics.Win.Misc.UltraGroupBox
    ''' <summary>
    ''' A CheckedComboBoxEdit lets the user tick more than one entry at the same time.
    ''' </summary>
    Friend WithEvents CMB_CATLOG As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents BTN_CAT_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_BARCOD As System.Windows.Forms.Button
    Friend WithEvents GP_IMAGE As DevExpress.XtraEditors.PanelControl
    Friend WithEvents IMG_ITEMS As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents TXT_DELV_TO As System.Windows.Forms.TextBox
    Friend WithEvents LBL_DELV_TO As System.Windows.Forms.Label

    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' The MySQL connection is kept as a field, so every method of the form can reach the same
    ''' connection object.
    ''' </summary>
    Private CONN As MySqlConnection

    Private PARENT_FRM As Form

    Private LOADING As Boolean

    Private REF_ACCOUNT As Integer

    Private COMPANY_ID As Integer
    Private USER_ID As Integer
    Private AC_YEAR As String
    Private EPT_ID As Integer
    Private MENU_TYPE As Integer
    Private MENU_NAME As String
    Private MENU_AC_NAME As String
    Private COMPANY_DESIMALS_FORMAT As String
    Private SCREEN_WIDTH As Integer

    Private GENERATEDBILL As String

    Private REPEAT_PARTY_ACCOUNT As Boolean
    Private ROUNDOFF_NET_AMT As Boolean
    Private PARTY_WISE_ITEM As Boolean
    Private MERGE_SIMILAR_ENTRIES As Boolean

    Private EvaluatEv As ComputeExpressions

    Private VALIDATOR As GARRETRA.Validators.verify

    Private BILL_MOVE_SELECTED_ACTION As String

    Private EDIT_MODE As Boolean

    Private _BCKCOLOR As Color
    Private _DSERIAL As String

    Private RATE_LEVEL_TYPE As String
    Private BARCODE_ENTRY As Boolean
    Private SHOW_GPNAME_WITH_ITEM As Boolean
    Private RATECOLEDITVALUE As Double
    Private _CTRL_DBIND As GARRETRA.Common.ControlBindings

    ''' <summary>
    ''' Dim at class level gives Private access, the same as the fields declared with Private around
    ''' it.
    ''' </summary>
    Dim APPOPTION As GARRETRA.Options.GetOption
    Dim _COMFNC As GARRETRA.Common.comfunc
    Private LISTERTYPE As String
    Private PARTY_RATE_TYPE As String

    Private PARTY_ITEM_TYPE As String
    Private _DesignWise As Boolean

    Private IMAGE_PATH As String
    Private defaltFont As Font

    Private _STKLIMIT As Integer

    Private dataSave As GARRETRA.Common.DataSaver

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the components throws.
        Try
            ' components stays Nothing when the designer added no non-visual components. disposing
            ' is False when the call comes from the finalizer, where managed objects must not be
            ' touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
