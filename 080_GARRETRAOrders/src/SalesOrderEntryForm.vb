' Holds the designer half of an order entry form: it declares the form's controls, a private state
' block and the Dispose override. The controls mix standard Windows Forms types with Infragistics
' group boxes and labels and a C1FlexGrid. Dispose first releases the designer's component
' container and then always hands off to the base Form cleanup. Every state field is only declared
' here, so each starts at its type's default until other code in the class assigns it.
Imports RaldaDor.Services
Imports GARRETRA.Validators
Imports MySql.Data.MySqlClient
Imports GARRETRA.Options
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SalesOrderEntryForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base cleanup run even if disposing the component container throws.
        Try
            ' The container is released only on an explicit Dispose, where disposing is True. The
            ' Nothing check covers a form whose designer never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form call releases the window handle and child controls. The Finally block
            ' guarantees it runs on every path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses. Friend access
    ''' exposes them to any code in the same assembly.
    ''' </summary>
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
    ''' Despite its txt prefix, this is an UltraLabel, so it only displays the net amount and takes
    ''' no typed input.
    ''' </summary>
    Friend WithEvents txt_netamt As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnListOK As System.Windows.Forms.Button
    Friend WithEvents btnListCancel As System.Windows.Forms.Button
    ''' <summary>
    ''' The sub-total grid is a C1FlexGrid, so its cells are reached through the grid's own row and
    ''' column indexing rather than through separate controls.
    ''' </summary>
    Friend WithEvents flxSubTotal As C1.Win.C1FlexGrid.C1FlexGrid

#Region "VARIABLES DECLARATION"

    ''' <summary>
    ''' Reference-type fields from here on, such as DataTable, connection, service and validator,
    ''' start as Nothing until assigned.
    ''' </summary>
    Private SchemaDataTable As DataTable

    Private grdcol As LotGridRow
    Private flxALCols As AddLessCols

#Region "MOVE VARIABLES - USED BY PRODUCTION GRID CLICK EVENT PROCEDURE"

    ''' <summary>
    ''' This flag starts False and the point starts at (0,0) until a mouse handler sets them.
    ''' </summary>
    Private _mousedown As Boolean
    Private _mousepos As Point

#End Region

    Private Services As Fetch
    Private CONN As MySqlConnection
    Private PARENT_FRM As Form
    Private LOADING As Boolean

    ''' <summary>
    ''' Both amounts are Double, so sums of decimal money values can carry small binary rounding
    ''' differences.
    ''' </summary>
    Private NET_AMOUNT As Double
    Private ACTUAL_NET_AMOUNT As Double

    Private REF_ACCOUNT As Integer

    Private COMPANY_ID As Integer
    Private USER_ID As Integer
    Private EDITMODE As Boolean
    Private AC_YEAR As String
    Private _eptId As Integer
    Private MENU_TYPE As Integer
    Private MENU_NAME As String
    Private MENU_AC_NAME As String

    Private COMPANY_DESIMALS_FORMAT As String
    Private SCREEN_WIDTH As Integer

    Private GENERATEDBILL As String
    Private AC_POSTING As String

    Private DISPATCH_DETAILS_SHOW As Boolean
    Private PRINTMODE As String
    Private REPEAT_PARTY_ACCOUNT As Boolean
    Private ROUNDOFF_NET_AMT As Boolean
    Private TRANSACTION_DETAILS_SHOW As Boolean
    Private AUTO_CASTING As Boolean
    Private ADDLESS_ENABLE As Boolean

    Private DTBLE_ADDLESS As DataTable
    Private PARTY_TDS_PERC As Double

    Private DATABSAE_NAME As String

    Private EvaluatEv As ExpressionEv.ComputeExpressions
    Private VALIDATOR As GARRETRA.Validators.verify

    Private BILL_MOVE_SELECTED_ACTION As String

#Region "COntrol Variables for Editing Entries and Moving Bill Entries"

    Private EDIT_MODE As Boolean

#End Region


    ''' <summary>
    ''' A class-level Dim is private by default, so these fields have the same access as the Private
    ''' fields above.
    ''' </summary>
    Dim _BCKCOLOR As Color
    Dim _DSERIAL As String
    Dim _EPT_DTBLE As DataTable
    Dim APP_OPTIONS As GetOption
    Dim _VOUCHERCLEARED As Boolean
    Dim _SCHEMATBLE As DataTable
#End Region

End Class
