' Declares, as one part of a partial DevExpress form class, the editor and layout controls the
' form shows and the private state its other members share. That state covers numeric ids, a MySQL
' connection, helper objects, several DataTable fields, a cancel flag and an item id and name.
' Every field here starts at its type's default until some member assigns it: Integer fields read
' 0, the Boolean reads False, and each object or String reads Nothing.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators
Imports GARRETRA.Common
Imports GARRETRA.Listers
Imports RaldaDor.Services
Imports GARRETRA.Printing.GarretraPrint
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.Data
Imports GARRETRA.Printing
Imports GARRETRA.Printer
Imports RaldaDor
Imports System.Drawing
Imports C1.Win.C1FlexGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xtraAutoEntries
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with a Handles clause on these controls receive their events.
    ''' Assigning a different control to one of these fields moves those handlers to the new
    ''' instance.
    ''' </summary>
    Friend WithEvents chkSelAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents pBarCtrl As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtPayRecAc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtPayRecBal As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtQty As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem32 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRate As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_PREYR_TOTAL As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem34 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_PROD_TOTAL As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem35 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A CheckedComboBoxEdit lets several items be ticked at once in one drop-down editor.
    ''' </summary>
    Friend WithEvents CHK_CMB_COMP_AC As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem36 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents rbSetAmount As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlItem37 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_FIX_AMT As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_PRE_YEAR As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem31 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_CURENT_YEAR As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem38 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents SimpleSeparator2 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents TXT_PRO_MSG As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem39 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_ENTRY_CNT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LAYOUT_NOENTRIES As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Integer ids default to 0, so code that reads them before they are set sees 0 rather than an
    ''' error.
    ''' </summary>
    Private COMPANY_ID As Integer
    Private USER_ID As Integer
    Private EPT_ID As Integer
    Private Services As Fetch
    ''' <summary>
    ''' Starts as Nothing. Commands run on it need it assigned and opened first.
    ''' </summary>
    Private CONN As MySqlConnection
    Private Validator As verify
    ''' <summary>
    ''' Dim at class level declares a Private field, the same access as the surrounding
    ''' declarations.
    ''' </summary>
    Dim defaltFont As Font
    Private COMPANY_DESIMALS_FORMAT As String
    Private _COMN_FUNC As comfunc

    ''' <summary>
    ''' Each DataTable field starts as Nothing. Reading its columns or rows before it is assigned
    ''' throws a NullReferenceException.
    ''' </summary>
    Private DTBLE_GARRETRA_SCHEMA As DataTable
    Private DTBLE_BTRAN_SCHEMA As DataTable
    Private DTBLE_BILL_AL_SCHEMA As DataTable
    Private DTBLE_RECTRAN_SCHEMA As DataTable
    Private DTBLE_RECTRAN_TRANS_SCHEMA As DataTable

    Private DTBLE_JOURNAL_SCHEMA As DataTable
    Private DTBLE_JOURNAL_TRANS_SCHEMA As DataTable
    Private AC_YEAR As String

    ''' <summary>
    ''' Starts False until a member sets it.
    ''' </summary>
    Private _CANCEL As Boolean
    Private _comondatasaver As DataSaver

    ''' <summary>
    ''' Start at 0 and Nothing until a member assigns them.
    ''' </summary>
    Private _ITMID As Integer
    Private _ITEMNAME As String

    ''' <summary>
    ''' A String field, so it reads Nothing, not an empty string, until assigned.
    ''' </summary>
    Private _PreYearDb As String


    ''' <summary>
    ''' Both start as Nothing like the other object fields, so members using them need them assigned
    ''' first.
    ''' </summary>
    Private acCol As acCols
    Private flxALCols As AddLessCols


End Class
