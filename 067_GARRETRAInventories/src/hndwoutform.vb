' Declares the designer-side half of a Windows Forms form: a mix of WinForms, Infragistics and
' DevExpress input controls, a grid reference, and private fields for a MySQL connection, session
' identifiers, formatting settings and mode flags. The Dispose override releases the designer's
' component container before the base form cleans up. None of the fields are assigned in this
' code, so each starts at its type's default until set.
Imports C1.Win.C1FlexGrid
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.Form
Imports System.Windows.Forms.AutoCompleteSource
Imports System.Windows.Forms.AutoCompleteMode
Imports System.Windows.Forms.KeyEventArgs
Imports System.Windows.Forms.Keys
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Validators.verify

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class hndwoutform
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally guarantees MyBase.Dispose still runs if disposing the component
        ' container throws, so the form's own resources are never left unreleased.
        Try
            ' Managed components are only disposed when disposing is True (an explicit Dispose
            ' call, not finalization). The IsNot Nothing check covers a form whose designer never
            ' created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs last so the base form tears down its handle and child controls after the
            ' designer's components are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these controls. Reassigning one of
    ''' these fields moves the handlers to the new instance.
    ''' </summary>
    Friend WithEvents ll_cancel As System.Windows.Forms.LinkLabel
    Friend WithEvents gp_netamt As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_netamt As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CMB_LOT_DESG As System.Windows.Forms.ComboBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents PIC_DESG As System.Windows.Forms.PictureBox
    Friend WithEvents TXT_DUE_DATE As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CMB_REF_AC As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TXT_REVAL_DT As System.Windows.Forms.TextBox
    Friend WithEvents LBL_REVAL_DT As System.Windows.Forms.Label
    Friend WithEvents Lbl_InwVouchers As System.Windows.Forms.Label
    Friend WithEvents ToolTipCtrl As DevExpress.Utils.ToolTipController
    Friend WithEvents LBL_STOK As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtLRNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TxtLrDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmbTransport As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtFreight As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtWeight As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label8 As Label
    Friend WithEvents TxtCases As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label11 As Label
    Friend WithEvents TxtCaseNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label10 As Label
    Friend WithEvents txtBroker As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label12 As Label
    Friend WithEvents txt_DevlTo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label13 As Label

    ''' <summary>
    ''' VB type names are case-insensitive, so c1flexgrid resolves to C1FlexGrid through the
    ''' C1.Win.C1FlexGrid import.
    ''' </summary>
    Private COPY_GRD As c1flexgrid

    Private grdcol As flxLOT
    Private _mousedown As Boolean
    Private _mousepos As Point

    Private Services As RaldaDor.Services.Fetch
    Private CONN As MySqlConnection
    Private PARENT_FRM As Form
    ''' <summary>
    ''' Booleans default to False, so LOADING, EDIT_MODE and the other flags below read as off until
    ''' assigned.
    ''' </summary>
    Private LOADING As Boolean

    ''' <summary>
    ''' One statement declares both String fields. Each is Nothing, not an empty string, until
    ''' assigned.
    ''' </summary>
    Private REF_ACCOUNT, REF_AC_NAME As String

    Private COMPANY_ID As Integer
    Private USER_ID As Integer
    Private AC_YEAR As String
    Private EPT_ID As Integer
    Private MENU_TYPE As Integer
    Private MENU_NAME As String
    Private MENU_AC_NAME As String
    Private DATABASE_NAME As String
    Private COMPANY_DESIMALS_FORMAT As String
    Private SCREEN_WIDTH As Integer
    Private GENERATEDBILL As String
    Private REPEAT_PARTY_ACCOUNT As Boolean
    Private ROUNDOFF_NET_AMT As Boolean
    Private EvaluatEv As ExpressionEv.ComputeExpressions
    Private VALIDATOR As GARRETRA.Validators.verify
    Private BILL_MOVE_SELECTED_ACTION As String
    Private EDIT_MODE As Boolean
    Private _BCKCOLOR As Color
    Private _DSERIAL As String
    Private _DESIGNWISE As Boolean
    Private _parantMenu As Integer

    Private _WRITE_TABLE As String
    Private _READ_TABLE As String
    Private _LISTERACTYPE As GARRETRA.Common.Enumerations.ACCOUNTTYPES
    Private listerType As String


    'common variables
    Private CTRLBIND As GARRETRA.Common.ControlBindings
    ''' <summary>
    ''' Both mode strings start as Nothing, so comparisons against them must allow for an unassigned
    ''' value.
    ''' </summary>
    Private SUBLISTMODE As String
    Private SUBLISTCALCULATIONMODE As String

    Private common As GARRETRA.Common.comfunc

    Private dispatchDetails As Boolean
End Class
