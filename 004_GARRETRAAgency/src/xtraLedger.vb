' Partial form class that declares the form's designer-managed controls alongside private state
' fields for a database connection, company, year and user context, report file settings and
' helper objects. Dispose releases the designer's component container before handing off to the
' base form's cleanup.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports GARRETRA.Agency.DataAccess
Imports GARRETRA.Agency.TblDsg
Imports GARRETRA.Common
Imports GARRETRA.Core
Imports GARRETRA.Printer
Imports GARRETRA.Validators
Imports RaldaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraLedger
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any handler in this class that uses a Handles clause attach to these
    ''' controls automatically, and assigning a new control to the field moves those handlers onto
    ''' it.
    ''' </summary>
    Friend WithEvents btnPreview As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnLoadTrans As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CHK_REFAC_GRP As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CHK_AC_GRP As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnLoadLedger As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_SRCH_COL As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LCTRL_SARCH As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem30 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_SRCH_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem31 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_SRCH_SRCH As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem32 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents PBAR_SRCH As DevExpress.XtraEditors.MarqueeProgressBarControl
    Friend WithEvents LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents PRNTCTRL As GARRETRA.Printer.GARRETRAPreviewCtrl
    ''' <summary>
    ''' A checked combo box allows several items to be ticked at once, unlike the single-choice
    ''' CMB_SRCH_COL.
    ''' </summary>
    Friend WithEvents CHK_ETYPES As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem34 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' None of these fields has an initializer, so object fields start as Nothing and integers as 0
    ''' until something assigns them.
    ''' </summary>
    Private _Services As Services.Fetch
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _COMPANYID As Integer
    Private _ACYEAR As String
    Private _USERID As Integer
    Private _REPX_PATH As String
    Private _REPX_FILE As String
    Private _REP_TAG As Integer

    Private _Validator As verify
    Private _COMNCTRL As ControlBindings
    Private _COMN_FUNC As comfunc

    Private _xtraLedgerrepo As xtraLedgerrepo
    Private _reportTble As DataTable
    Private _CONFIG As ConfigReader

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer created no container, so the check avoids a
        ' null reference, and disposing is False on the finalizer path, where managed objects must
        ' not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's own handle and resources are released
        ' even when there was no container to dispose.
        MyBase.Dispose(disposing)
    End Sub

End Class
