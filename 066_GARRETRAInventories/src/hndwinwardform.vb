' Declares, as one part of a designer-generated partial Windows Forms class, the form's controls
' and the private state fields that the class's other parts share. It holds no logic of its own.
' The controls are declared WithEvents so that handlers elsewhere in the class can attach to them
' with Handles clauses. The plain fields carry totals, flags, identifiers and helper objects
' between those handlers. Every field starts at its type's default value (False, 0 or Nothing)
' until other code in the class assigns it.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class hndwinwardform
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method in the class bind to these controls' events through a Handles
    ''' clause, and assigning a new instance to one of these fields moves those handlers to the new
    ''' control automatically.
    ''' </summary>
    Friend WithEvents txt_challan As System.Windows.Forms.TextBox
    Friend WithEvents lbl_challan As System.Windows.Forms.Label
    Friend WithEvents gp_addless As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents flx_AlTotal As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_AddLess As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents gp_trans As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_broker As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_dhara As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_pdays As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents gp_notes As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_remarks As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_delivto As System.Windows.Forms.TextBox
    Friend WithEvents lbl_devto As System.Windows.Forms.Label
    Friend WithEvents gp_despatch As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_cases As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_weight As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_lrno As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_msk_lrdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_case_no As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmb_transport As System.Windows.Forms.ComboBox
    Friend WithEvents txt_freight As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_desti As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmb_haste As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_netamt As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite its txt_ prefix this is an UltraLabel, so the net amount shown here is for display
    ''' only and cannot be typed into by the user.
    ''' </summary>
    Friend WithEvents txt_netamt As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TXT_LOT_DESG As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents BTN_BARCOD As System.Windows.Forms.Button
    Friend WithEvents TXT_SRCH_DESG As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TXT_SRCH_CHALN As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CHK_RCM As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' This is also an UltraLabel, so the amount it holds is shown to the user rather than entered.
    ''' </summary>
    Friend WithEvents LBL_TDSLESSAMT As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label19 As Label
    Friend WithEvents ToolTipCtrl As DevExpress.Utils.ToolTipController

    Private grdcol As flxLOT
    Private flxALCols As AddLessCols

    Private _mousedown As Boolean
    Private _mousepos As Point
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Holds a MySqlConnection reference that is Nothing until assigned, and a MySql.Data
    ''' connection must be opened before any command runs on it.
    ''' </summary>
    Private CONN As MySqlConnection
    Private PARENT_FRM As System.Windows.Forms.Form

    Private LOADING As Boolean                      'FLAG USED TO CHECK WHEN THE FORM IS LOADING

    Private NET_AMOUNT As Double                    'TOTAL OF ITEMS AMOUNT - ROUND OFF AMT + ADD LESS AMT + TDS AMT
    ''' <summary>
    ''' Kept apart from NET_AMOUNT so that the items-only total stays available after add/less and
    ''' TDS adjustments change NET_AMOUNT.
    ''' </summary>
    Private ACTUAL_NET_AMOUNT As Double             'ACTUAL TOTAL NET ITEMS AMT  WITHOUT ADDLESS,TDS UNTIL SAVE IT IS CHANGING 
    Private REF_ACCOUNT As Integer                  'STORES BROKER ACCOUNT CODE
    Private REF_AC_NAME As String                   'STORES BROKER ACCOUNT NAME
    Private COMPANY_ID As Integer                   'TO SAVE THE SELECTED COMPANY
    Private USER_ID As Integer                      'TO CAPTURE THE LOGGED ON USER
    ''' <summary>
    ''' EDITMODE and EDIT_MODE are two independent Boolean fields, so setting one leaves the other
    ''' unchanged and each check must read the flag it actually means.
    ''' </summary>
    Private EDITMODE As Boolean                     'TO IDENTIFY BEING IN EDIT MODE
    Private AC_YEAR As String                       'TO GET THE FINANCIAL YEAR THAT IS SET IN OPTIONS 
    Private EPT_ID As Integer

    Private MENU_TYPE As Integer
    Private MENU_NAME As String
    Private MENU_AC_NAME As String
    Private COMPANY_DESIMALS_FORMAT As String
    Private SCREEN_WIDTH As Integer
    Private GENERATEDBILL As String
    Private AC_POSTING As String
    Private DISPATCH_DETAILS_SHOW As Boolean
    Private REPEAT_PARTY_ACCOUNT As Boolean
    Private ROUNDOFF_NET_AMT As Boolean
    Private TRANSACTION_DETAILS_SHOW As Boolean
    Private AUTO_CASTING As Boolean                         ' TO IDENTIFY TO AUTO DECIMALS ROUNDED 
    Private ADDLESS_ENABLE As Boolean
    ''' <summary>
    ''' This is Nothing until a DataTable is assigned, so reading its rows before then would throw a
    ''' NullReferenceException.
    ''' </summary>
    Private DTBLE_ADDLESS As DataTable
    ''' <summary>
    ''' Starts at 0, so any amount taken as a percentage of it stays 0 until a party's rate is
    ''' stored here.
    ''' </summary>
    Private PARTY_TDS_PERC As Double
    Private DATABSAE_NAME As String

    Private EvaluatEv As ExpressionEv.ComputeExpressions


    Private VALIDATOR As GARRETRA.Validators.verify
    Private BILL_MOVE_SELECTED_ACTION As String                       ' IDENTIFY WHERE BILL ENTRY MOVED FROM
    Private EDIT_MODE As Boolean                                       'IDENTIFY WHERE IN TRANSFER EDIT MODE

    Private _BCKCOLOR As System.Drawing.Color
    Private _DSERIAL As String
    Private _WRITE_TABLE As String
    Private _READ_TABLE As String
    Private _LISTERACTYPE As Enumerations.ACCOUNTTYPES
    Private _COMN As comfunc
    Private _DISC_PERC As Double
    Private AUTO_ADD_LESS As Boolean

End Class
