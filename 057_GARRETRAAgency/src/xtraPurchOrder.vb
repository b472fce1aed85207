' Declares a DevExpress form's layout items, editors and print button, together with private
' fields for a MySQL connection, numeric formatting and billing values. The Dispose override
' releases the designer's component container before handing off to the base form.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Messaging.Core
Imports GARRETRA.Printing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraPurchOrder
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposal of managed components happens only on an explicit Dispose call, not from the
        ' finalizer; components stays Nothing when the designer created no container-owned
        ' components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form releases its own window and control
        ' resources even when it is finalized without an explicit Dispose.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses bind to these controls' events; reassigning a
    ''' field moves those bindings to the new instance.
    ''' </summary>
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMBTerms As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents BTN_PRINT As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BROKER As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_CLEARSTK As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' These fields are not initialized here, so they hold Nothing, 0 or False until assigned.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _COMPANYID As Integer
    Private _USERID As Integer
    Private _MENUTYPE As Integer
    Private _ACYEAR As String
    Private _Validator As GARRETRA.Validators.verify
    Private _EPTID As Integer
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _BCKCOLOR As Color
    Private _PARTYWISE_ITEMS As GARRETRA.Common.Enumerations.ProductManageMode
    Private flxALCols As AddLessCols
    Private COMPANY_DESIMALS_FORMAT As String
    Private NET_AMOUNT As Double
    Private ACTUAL_NET_AMOUNT As Double
    Private EvaluatEv As ExpressionEv.ComputeExpressions
    Private ROUNDOFF_NET_AMT As Boolean
    Private _EDITMODE As Boolean
    Private DTBLE_ADDLESS As DataTable
    Private GENERATEDBILL As String
    Private _DSERIAL As String
    Private REPEAT_PARTY_ACCOUNT As Boolean
    Private _COMN_SAVER As GARRETRA.Common.DataSaver
    Private BILL_MOVE_SELECTED_ACTION As String
    Private _CONFIG As GARRETRA.Core.ConfigReader
    Private _TOTDAYS As Integer
    ''' <summary>
    ''' Until assigned, this Date holds Date.MinValue, not a null.
    ''' </summary>
    Private _DUEDT As Date
End Class
