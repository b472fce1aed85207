' Declares a Windows Forms form's designer-side members: group boxes, text and masked date inputs,
' a month calendar, buttons, panels, a context menu, several C1FlexGrid grids and tooltip, error
' and help providers, plus private state fields such as a selected date, datasets and a MySQL
' connection. Dispose releases the designer's component container before the base form cleans
' itself up. Nothing here creates the controls or assigns the fields, so each starts at its type's
' default until other code sets it.
Imports System.Data.OleDb
Imports ExpressionEv

Imports MySql.Data.MySqlClient

Imports GARRETRA.Common.DBConnection
Imports GARRETRA.Common.Configuration
Imports System.ComponentModel
Imports GARRETRA.Transactions.GlobalMethods

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PaymentAdvfrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the explicit disposal path (disposing True) touches components, because during
        ' finalization other managed objects may already be collected. components stays Nothing
        ' when the designer added no container-tracked component, which is why it is checked.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This call runs on both paths, so the base Form always gets to free its window handle and
        ' child controls, after the container has been released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods declared with Handles clauses for these controls attach and detach
    ''' automatically whenever a field is reassigned. Friend scope makes them reachable from
    ''' anywhere in the assembly.
    ''' </summary>
    Friend WithEvents gpBox_1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Destination As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Dest As System.Windows.Forms.Label
    Friend WithEvents lbl_Voucher As System.Windows.Forms.Label
    Friend WithEvents txt_Source As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Source As System.Windows.Forms.Label
    Friend WithEvents txt_Slip As System.Windows.Forms.TextBox
    Friend WithEvents txt_Voucher As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Slip As System.Windows.Forms.Label
    Friend WithEvents txtmsk_Date As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_Date As System.Windows.Forms.Label
    Friend WithEvents MCalendar As System.Windows.Forms.MonthCalendar
    Friend WithEvents gpBox_2 As System.Windows.Forms.GroupBox
    Friend WithEvents gpBox_3 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Print As System.Windows.Forms.Button
    Friend WithEvents pnl_MainProcess As System.Windows.Forms.Panel
    Friend WithEvents lbl_ProText As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' These grids come from the ComponentOne FlexGrid library rather than the standard
    ''' DataGridView.
    ''' </summary>
    Friend WithEvents flx_Entry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_BillDetails As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tolTips As System.Windows.Forms.ToolTip
    Friend WithEvents ErrProvdr As System.Windows.Forms.ErrorProvider
    Friend WithEvents hlpProvdr As System.Windows.Forms.HelpProvider
    Friend WithEvents cmb_grd_EtryType As System.Windows.Forms.ComboBox
    Friend WithEvents txtMsk_GrdDate As System.Windows.Forms.MaskedTextBox
    ''' <summary>
    ''' The context menu's entries are the next four fields: two insert items, a separator and a
    ''' remove item.
    ''' </summary>
    Friend WithEvents cntxtMnuSrp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents InsertRowAtLastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertRowAthereToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RemoveCurrentRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents flx_ETotals As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnl_BillList As System.Windows.Forms.Panel
    Friend WithEvents flx_BillList As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_Refresh As System.Windows.Forms.Button
    Friend WithEvents lbl_PatyBal As System.Windows.Forms.Label
    Friend WithEvents lbl_CustBal As System.Windows.Forms.Label
    Friend WithEvents lbl_txt_Prty_Bal As System.Windows.Forms.Label
    Friend WithEvents lbl_txt_C_Bal As System.Windows.Forms.Label
    Friend WithEvents pnl_AccList As System.Windows.Forms.Panel
    Friend WithEvents flx_AccList As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_OldBills As C1.Win.C1FlexGrid.C1FlexGrid

    ''' <summary>
    ''' None of these fields has an initializer, so Booleans start False, numeric fields 0, the Date
    ''' field Date.MinValue, and every object reference, including the datasets and the data table,
    ''' Nothing.
    ''' </summary>
    Private BillListCol As BillListCols
    Private flxEcols As entryCols
    Private _bckColor As Color
    Private _AcYear As String

    Private OtherInfoCol As OtherInfoCols
    Private IntPercentage As Double

    Private _ParentFrm As Form
    Private _BillListLoaded As Boolean

    Private _DatabaseName As String
    Private _CompanyID As Integer

    Private _AcFromDateYear As String
    Private VoucherNotFound As Boolean
    Private EditMode As Boolean

    Private _AcToDateYear As String
    Private _UserID As Integer
    Private _mnuType As Integer

    Private _mnuAcTransID As Integer
    Private _mnuName As String
    Private EntryTypeID As Integer
    Private _mnuAcName As String

    Private _DSerial As String
    Private _RoundOffBills As Boolean
    Private _ScreenWidth As Integer

    Private _SelectedDate As Date
    Private _DSt_EntryTypes As DataSet
    Private _DSt_Bills_OtherInfo As DataSet
    Private RecPayAmount_Applied_in_first_bill As Boolean
    Private FirstRun_for_textChange_AccountList As Boolean
    Private ChrequeDSet As DataSet
    Private Services As RaldaDor.Services.Fetch
    Private comnFunc As GARRETRA.Common.comfunc
    ''' <summary>
    ''' The connection is only declared here. Any code that queries through it must create and open
    ''' it first, or a NullReferenceException follows.
    ''' </summary>
    Private conn As MySqlConnection
    Private FirstEnterForm As Boolean
    Private TABLE_NARATIONS As DataTable

End Class
