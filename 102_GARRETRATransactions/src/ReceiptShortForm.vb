' Declares the designer-side part of the ReceiptShortForm window: its WithEvents control fields,
' the disposal of its component container, and the private state fields that the form's methods
' share. The state fields include a MySQL connection, several DataTables, grid column helper
' objects and paired slip, clearing-date and tallied strings. None of the fields has an
' initializer, so each starts as Nothing, False, zero or the default date until code assigns it.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports GARRETRA.Common.comfunc
Imports GARRETRA.Common.reptingfunc
Imports GARRETRA.Listers
Imports MySql.Data.MySqlClient
Imports sysmanage
Imports accountLister
Imports BaseControlLibrary
Imports GARRETRA.Users.manager
Imports GARRETRA.Validators
Imports GARRETRA.Transactions.receipents
Imports GARRETRA.Printer

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ReceiptShortForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose call (disposing True), not
            ' during finalization. The Nothing check covers a form whose designer never created
            ' the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally ensures the base Form is disposed even if releasing a component throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls' events, and assigning a new control
    ''' to one of these fields moves those handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents rb_movslips As System.Windows.Forms.RadioButton
    Friend WithEvents MoveVouchersRadio As System.Windows.Forms.RadioButton
    Friend WithEvents pnl_acinfo As System.Windows.Forms.Panel
    Friend WithEvents lbl_INF_dhara As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lbl_intrate As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lbl_remarks As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lbl_phone As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbl_trans As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TinLabel As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PanLabel As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents LBL_BROKER As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents LBL_CODE As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents LBL_ADDRESS As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents LBL_PARTY_INFO As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' gp_cheque is an Infragistics UltraGroupBox, while every other control field here is a
    ''' standard Windows Forms type.
    ''' </summary>
    Friend WithEvents gp_cheque As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents AmountLabel As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbl_vher As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbl_party As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CompanyLabel As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' These three are LinkLabels, so they raise LinkClicked, whereas the plain Labels around them
    ''' only display text.
    ''' </summary>
    Friend WithEvents ll_cancel As System.Windows.Forms.LinkLabel
    Friend WithEvents ll_regent As System.Windows.Forms.LinkLabel
    Friend WithEvents ll_open As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_chq_msg As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LBL_DISCTRICT As System.Windows.Forms.Label
    Friend WithEvents ExceptionNoLabel As System.Windows.Forms.Label

    Private _mousedown As Boolean, _mousepos As Point
    Private _mnuType As Integer
    Private _mnuAcTransID As Integer, _mnuName As String, _mnuAcName As String
    Private _coid As Integer
    Private _UserID As Integer
    Private _AcYear As String, _DSerial As String
    ''' <summary>
    ''' At class level, Dim declares a private field, so EditMode and the other Dim fields below
    ''' have the same access as the fields marked Private.
    ''' </summary>
    Dim EditMode As Boolean
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' conn is not registered in components, so the Dispose override above does not release it.
    ''' </summary>
    Private conn As MySqlConnection

    Private TABLE_NARATIONS As DataTable
    Dim DTABLE_BILLS As DataTable
    Dim DTBLE_ACMASTER As DataTable

    Dim DTBLE_COMPANY As DataTable
    Private COMPANY_DESIMALS_FORMAT As String
    Dim LOADED_FROM_LEDGER As Boolean
    Dim ALIST_BILLS As ArrayList
    ''' <summary>
    ''' One Dim declares two fields: an instance of comfunc, whose shared members are also imported
    ''' at the top of the file, and _JRNLID, which holds zero until set.
    ''' </summary>
    Dim _ComnFnc As GARRETRA.Common.comfunc, _JRNLID As Integer
    Dim lstadles As lstadless
    Dim fcolMain As fmastercol
    Dim fcolbills As fchild
    Dim fcolold As flxold
    Dim fcolentry As fentry
    Dim fcolbdata As BillDataGridColumns
    ''' <summary>
    ''' DateTime is a value type, so _SelectedDate holds DateTime.MinValue rather than Nothing until
    ''' it is assigned.
    ''' </summary>
    Dim _SelectedDate As DateTime
    Dim DTBLE_ADDLESS As DataTable
    Dim DTBLE_RECENT_BILL_REC As DataTable
    Dim DTBLE_RECEIPTS As DataTable
    Dim EvaluatEv As ExpressionEv.ComputeExpressions
    Dim garretra_clearingdate As String, _garretraSlipNo As String, garretra_tallied As String
    ''' <summary>
    ''' This line mirrors the one above it field for field, as a second set of clearing date, slip
    ''' number and tallied strings. All six start as Nothing.
    ''' </summary>
    Dim garretra_clearingdate1 As String, _garretraSlipNoSecond As String, garretra_tallied1 As String
    Dim validator As GARRETRA.Validators.verify
    ''' <summary>
    ''' A Boolean field, so it reads False until some code sets it.
    ''' </summary>
    Dim PostVoucherDateLedger As Boolean

End Class
