' Declares the state of a DevExpress XtraForm that settles bills against a voucher, without any
' logic of its own. The protected bill-side and range fields are set inline, and a subclass can
' replace them to point the same form at other bill types. Editors, layout items, grids and an
' alert control are declared WithEvents, so Handles clauses can bind to their events. Private
' fields hold a MySQL connection, helper objects and per-voucher values. The Properties through
' Events regions are empty.
Option Strict On
Imports DevExpress.XtraEditors
Imports RaldaDor
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports DevExpress.XtraBars
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm

    ' The bills a voucher settles: sale bills (200-299), receipts on account (400-499) and sale
    ' returns (700-799); the payment voucher (101 xtraPaymentDetail) sets the purchase side.
    Protected BillSide As GARRETRA.Listers.xtraBillLister.BILLTYPE = GARRETRA.Listers.xtraBillLister.BILLTYPE.SALES
    Protected BillReturnSide As GARRETRA.Listers.xtraBillLister.BILLTYPE = GARRETRA.Listers.xtraBillLister.BILLTYPE.SALES_RETURN
    ''' <summary>
    ''' Each range is stored as one text value shaped "low AND high", not as two numbers. That is
    ''' the form of the operand that follows BETWEEN in a SQL condition.
    ''' </summary>
    Protected BillRange As String = "200 AND 299"
    Protected PartRange As String = "400 AND 499"
    Protected ReturnRange As String = "700 AND 799"

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from anywhere in the assembly. WithEvents lets any
    ''' method with a matching Handles clause receive its events, and reassigning the field rebinds
    ''' those handlers to the new control.
    ''' </summary>
    Friend WithEvents LBL_PRE_PAY_BILS As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LBL_DETIL_BILL As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents TXT_BL_DAYS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BL_RECD As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_BL_TDS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_BL_QTY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem32 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem31 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem30 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BL_AL As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BL_BETAMT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem34 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BL_AGENT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem35 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BL_REMKS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem36 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BL_DELVTO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem37 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BL_INTRATE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem38 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BL_INDAYS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem39 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BL_INPDAY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem40 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BL_PACKING As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_BL_SDAYS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_BL_DHARA As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem41 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem42 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem43 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BL_INAMT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem44 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BL_MONTHS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_BL_PCS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_BL_DATE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem45 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem47 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem46 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_CHQ_BALANCE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem53 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents _FLX_HIDDEN As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LOUT_FLX_HIDDEN As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_BIL_TOTAL As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem54 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Unlike the TextEdit boxes around it, this is a SpinEdit, so the voucher number is edited as
    ''' a numeric value with spin buttons.
    ''' </summary>
    Friend WithEvents TXT_VOUCHER As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CHK_BAL_PAYMT As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The DevExpress AlertControl shows transient popup windows, separate from modal message
    ''' boxes.
    ''' </summary>
    Friend WithEvents ALRT_CTRL As DevExpress.XtraBars.Alerter.AlertControl

#Region "Data Members"

    ''' <summary>
    ''' The connection is one instance field, so every member of this class shares the same
    ''' connection object. No code here opens or closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _Services As RaldaDor.Services.Fetch
    Private _ComnFnc As comfunc
    Private _Validator As verify

    ''' <summary>
    ''' These have no initialisers, so each Boolean starts False and each Integer starts 0 until
    ''' assigned.
    ''' </summary>
    Private _CHQAMT_GIVEN As Boolean
    Private _CHQ_RETURNED As Boolean
    Private _CHQ_RET_CHID As Integer
    ''' <summary>
    ''' Without initialisers these object fields start as Nothing, so code using them must assign
    ''' them first.
    ''' </summary>
    Private _fcBills As fcBills
    Private _fcPay As fcPay
    Private _fcOPay As fcOPay
    Private _COMPANYID As Integer
    Private _MENUTYPE As Integer
    ''' <summary>
    ''' The academic-year string starts as Nothing, not as an empty string.
    ''' </summary>
    Private _ACYEAR As String
    Private _USERID As Integer
    Private _SLIPNO As Integer

#End Region

#Region "Properties"

#End Region

#Region "Constructors"

#End Region

#Region "Destructors"

#End Region

#Region "Functions"

#End Region

#Region "Subs"

#End Region

#Region "Events"

#End Region

End Class
