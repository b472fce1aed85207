' A partial Windows Forms class that declares the form's controls and the state fields its event
' code shares, and releases the designer's component container when the form is disposed. The
' controls are text boxes with their labels, group boxes, two flex grids, combo boxes, a masked
' date box and an Infragistics label. WithEvents lets handlers bind to any of them through Handles
' clauses. The plain Dim fields hold connection, company, user, mode, option and amount state, and
' each starts at its type's default until code assigns it.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class porderform
    Inherits System.Windows.Forms.Form

    'Component-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_challan As System.Windows.Forms.TextBox
    Friend WithEvents lbl_challan As System.Windows.Forms.Label
    Friend WithEvents gp_addless As Infragistics.Win.Misc.UltraGroupBox
    ''' <summary>
    ''' The only grid controls on the form. Both are C1FlexGrid instances, so their rows and columns
    ''' follow that library's grid model.
    ''' </summary>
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
    ''' <summary>
    ''' A MaskedTextBox rather than a plain TextBox, so what the user can type is limited by
    ''' whatever Mask the control is given.
    ''' </summary>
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
    Friend WithEvents lbl_netamt As Label
    Friend WithEvents txt_netamt As Infragistics.Win.Misc.UltraLabel

    ''' <summary>
    ''' Both types are nested in SalesOrderEntryForm, so this form relies on that form's
    ''' definitions. Changing those types affects this form too.
    ''' </summary>
    Dim grdcol As SalesOrderEntryForm.LotGridRow
    Dim flxALCols As SalesOrderEntryForm.AddLessCols
    Dim _mousedown As Boolean
    Dim _mousepos As Point
    Dim Services As RaldaDor.Services.Fetch
    Dim CONN As MySql.Data.MySqlClient.MySqlConnection
    Dim PARENT_FRM As System.Windows.Forms.Form
    ''' <summary>
    ''' A Boolean that starts as False, and a Double that starts as 0, until assigned.
    ''' </summary>
    Dim LOADING As Boolean
    Dim NET_AMOUNT As Double
    Dim ACTUAL_NET_AMOUNT As Double

    Dim REF_ACCOUNT As Integer
    Dim REF_AC_NAME As String
    Dim COMPANY_ID As Integer
    Dim USER_ID As Integer
    ''' <summary>
    ''' EDITMODE and EDIT_MODE (declared below) are separate fields. Setting one leaves the other
    ''' unchanged.
    ''' </summary>
    Dim EDITMODE As Boolean
    Dim AC_YEAR As String
    Dim EPT_ID As Integer
    Dim MENU_TYPE As Integer
    Dim MENU_NAME As String
    Dim MENU_AC_NAME As String
    Dim COMPANY_DESIMALS_FORMAT As String
    Dim SCREEN_WIDTH As Integer
    Dim GENERATEDBILL As String
    Dim DISPATCH_DETAILS_SHOW As Boolean
    Dim REPEAT_PARTY_ACCOUNT As Boolean
    Dim ROUNDOFF_NET_AMT As Boolean
    Dim TRANSACTION_DETAILS_SHOW As Boolean
    Dim AUTO_CASTING As Boolean
    Dim ADDLESS_ENABLE As Boolean
    ''' <summary>
    ''' Holds Nothing until a DataTable is assigned, so any read before that must expect a null
    ''' reference.
    ''' </summary>
    Dim DTBLE_ADDLESS As DataTable
    Dim PARTY_TDS_PERC As Double
    Dim DATABSAE_NAME As String

    Dim EvaluatEv As ExpressionEv.ComputeExpressions
    Dim VALIDATOR As GARRETRA.Validators.verify
    Dim APP_OPTIONS As GARRETRA.Options.GetOption
    'STOCK MOVE 
    Dim BILL_MOVE_SELECTED_ACTION As String
    Dim EDIT_MODE As Boolean
    Dim _BCKCOLOR As Color
    Dim _DSERIAL As String
    Dim _PACKING_PERC As Double
    Dim DATA_GET_TABLE As String
    Dim garretraComon As GARRETRA.Common.comfunc
    Dim dataSave As GARRETRA.Common.DataSaver

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' AndAlso skips components.Dispose when disposing is False, as on the finalizer path,
            ' or when no container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base Form cleanup still runs if disposing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
