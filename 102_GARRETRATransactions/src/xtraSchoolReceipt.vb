' Part of a DevExpress XtraForm that declares the form's controls and its private working state,
' with no logic of its own. It holds editors, combo boxes and buttons placed by layout control
' items and empty space items, two ComponentOne grids, ComponentOne date editors, and a preview
' control. Private fields hold references to a validator, a MySQL connection, common helpers, a
' data saver, control bindings and a fetch service, along with integer and string session values.
' Every field here starts at its language default until some other code assigns it.
Imports sysmanage
Imports GARRETRAComponentManager
Imports GARRETRAErrorClass
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports DevExpress
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports C1.Win.C1Input

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraSchoolReceipt
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These fields are Friend WithEvents, so any method in the class can handle their events with
    ''' a Handles clause, and code in the same assembly can reach them. The LayoutControlItem fields
    ''' position editors inside a DevExpress layout control.
    ''' </summary>
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_LAYOUT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_STD As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_ROLL As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_DIV As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TXT_PRE_FES_DETLS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' FLX_TOTAL is a ComponentOne C1FlexGrid placed among the DevExpress editors, so its API
    ''' differs from the DevExpress controls around it.
    ''' </summary>
    Friend WithEvents FLX_TOTAL As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_BANK As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents BTN_GEN_REC As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem7 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TXT_GRNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' TXT_ENT_DATE, and TXT_FEE_FRM_DT further down, are ComponentOne C1DateEdit controls rather
    ''' than DevExpress date editors.
    ''' </summary>
    Friend WithEvents TXT_ENT_DATE As C1.Win.C1Input.C1DateEdit
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_AMT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem31 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A SpinEdit holds a numeric value that can be changed with spin buttons, unlike the plain
    ''' TextEdit fields.
    ''' </summary>
    Friend WithEvents VoucherNumberEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlItem32 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' SASPREVIEW's type comes from the GARRETRA.Printer namespace, not from DevExpress or
    ''' ComponentOne.
    ''' </summary>
    Friend WithEvents SASPREVIEW As GARRETRA.Printer.GARRETRAPreviewCtrl
    Friend WithEvents QuarterComboBox As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl3 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_BACK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem34 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem30 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_NEW_VH As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PreFeesTotalGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem35 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_FEE_FRM_DT As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem36 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem6 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TXT_MSG As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem37 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Dim in a class body declares Private fields. These three are typed as types nested inside
    ''' xtraSchoolReceipt, and they stay Nothing until assigned.
    ''' </summary>
    Dim _fcolprefees As xtraSchoolReceipt.fcolprefees
    Dim _fcolsLst As xtraSchoolReceipt.fcolsLst
    Dim _fcolEntry As xtraSchoolReceipt.fcolEntry

    Private _VERIFY As Validators.verify
    ''' <summary>
    ''' Only the connection reference is declared here. No connection is created or opened by this
    ''' declaration.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _COMMN As Common.comfunc
    Private _DATASAVE As Common.DataSaver
    Private _CTRLBIND As Common.ControlBindings
    Private _Services As RaldaDor.Services.Fetch

    ''' <summary>
    ''' The integer fields default to 0 and _ACYEAR defaults to Nothing, so any code that reads them
    ''' before they are assigned sees these defaults.
    ''' </summary>
    Private _COMPANYID As Integer
    Private _MENUTYPE As Integer
    Private _ACYEAR As String
    Private _USERID As Integer

End Class
