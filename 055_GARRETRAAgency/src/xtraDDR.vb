' Declares the designer half of a DevExpress XtraForm: text, memo, check, combo and date inputs
' with labels, buttons, a marquee progress bar and a Windows Forms timer, plus private fields for
' a MySQL connection, helper objects, IDs and an input language. Each control is declared
' WithEvents, so Handles clauses can bind to its events. Disposal releases the component container
' before the base form. The private fields have no initializers, so references start as Nothing
' and the integer IDs as zero.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraDDR
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container may be Nothing, so it is tested before use. Managed disposal
        ' runs only when disposing is True, because a finalizer call must not touch other managed
        ' objects.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs on both paths and runs last, after the components this form owns.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents TXT_CUSTOMER As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_PAY_VH As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_CUST_CITY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_DD_NO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_BANK As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_DD_AMT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_BIL_NO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_VHNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' Unlike the other inputs, the date field is a ComponentOne C1DateEdit rather than a
    ''' DevExpress editor, so its value and events follow that library's API.
    ''' </summary>
    Friend WithEvents TXT_DATE As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_REASONS As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TXT_SUPP_CITY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_SUPPLER As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_SRC_DD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TXT_COMPANY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_DDDT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BTN_PRINT As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_DELETE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CHK_COMM_PAID As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CHK_DD_RET As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CHK_BILL_PAID As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' A marquee bar animates continuously to show indeterminate progress rather than tracking a
    ''' percentage.
    ''' </summary>
    Friend WithEvents PBAR As DevExpress.XtraEditors.MarqueeProgressBarControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_REMARK As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LBL_STATUS As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_LAYOUT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_LANG_REMARK As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_LANG_REASON As DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can update these controls
    ''' without Invoke.
    ''' </summary>
    Friend WithEvents TMR As System.Windows.Forms.Timer
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_COMM_PAID_AMT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_ETYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SMAN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_SMAN_CITY As DevExpress.XtraEditors.TextEdit

    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Held at form level, so one MySqlConnection object is shared by all members of the form; it
    ''' is Nothing until assigned.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _COMNFNC As GARRETRA.Common.comfunc
    Private _COMPNAYID As Integer
    Private _USERID As Integer
    Private _DataServer As GARRETRA.Common.DataSaver

    ''' <summary>
    ''' Holds a keyboard InputLanguage. It starts as Nothing, so any read must allow for that.
    ''' </summary>
    Private _LastLanguage As System.Windows.Forms.InputLanguage

End Class
