' Declares the designer half of a DevExpress form: its date pickers, combo boxes, grid, buttons,
' progress controls and the layout items that arrange them. It also holds form-level state: a
' MySQL connection, helper objects, company, year and user context, two delegate fields, process
' counters and a template file path. None of these fields is given a value here, so each stays
' Nothing, zero or False until it is assigned. Dispose releases the component container before the
' base form cleanup runs.
Imports DevExpress.XtraEditors.Repository
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports GARRETRA.Common
Imports GARRETRA.License
Imports GARRETRA.Purchases
Imports GARRETRA.Validator

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class XtraE_Invoice_Online
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These WithEvents fields let handlers attach through Handles clauses. Assigning a different
    ''' control to one of them moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents TXT_DT_FROM As C1.Win.C1Input.C1DateEdit
    ''' <summary>
    ''' The layout control and its root group place the editors; each LayoutControlItem wraps one
    ''' control, and EmptySpaceItem entries only fill space.
    ''' </summary>
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_DT_TO As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A StyleController gives one shared appearance to every editor linked to it, so changing it
    ''' restyles all of those editors together.
    ''' </summary>
    Friend WithEvents STYLE_CTRL As DevExpress.XtraEditors.StyleController
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_FILTER As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Unlike the plain ComboBoxEdit fields, a CheckedComboBoxEdit lets several items be checked at
    ''' once.
    ''' </summary>
    Friend WithEvents CMB_MENUS As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_GENERATE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents TXT_MAX_HIT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_NOS_HIT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_GEN_STATUS As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PIC_PROGRS As System.Windows.Forms.PictureBox
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BtnValidate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A ButtonEdit is a text box with embedded buttons, so a click on a button and text typed into
    ''' the box raise separate events.
    ''' </summary>
    Friend WithEvents BTNEDT_IMPXL As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_UPDATE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_LAYOUT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TSPRINT As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbCopies As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem

    ''' <summary>
    ''' Not opened or created here; it is Nothing until assigned, so any use of it must come after
    ''' that.
    ''' </summary>
    Private mysql_conn As MySqlConnection
    Dim comn_func As comfunc
    Private ctrl_bind As ControlBindings
    Dim services As Services.Fetch
    Dim web_service As License.WebService

    ''' <summary>
    ''' Until they are assigned, company_id and user_id are zero and ac_year is Nothing.
    ''' </summary>
    Dim company_id As Integer
    Dim ac_year As String
    Dim user_id As Integer

    ''' <summary>
    ''' As a Color structure this starts as Color.Empty, not a visible colour, until it is set.
    ''' </summary>
    Dim cell_readonly_color As System.Drawing.Color
    dim _production_api as Boolean

    ''' <summary>
    ''' Both delegate fields are Nothing until assigned, and invoking either one before that throws
    ''' a NullReferenceException.
    ''' </summary>
    Dim Delegate_ShowProgressMsg As ShowProgressMsgDelegate

    Dim Delegate_GetWebResponse As GetWebResponseDelegate

    ''' <summary>
    ''' Both counters start at zero and are not reset here.
    ''' </summary>
    Dim _Process_Counter As Integer
    Dim _Total_Processes As Integer

    ''' <summary>
    ''' Nothing until assigned, as is the template path below it.
    ''' </summary>
    Private _fcol As fcol
    Private einv_templte_file As String

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed parts are released only when called through Dispose(); on the finalizer path,
        ' disposing is False and they may already be collected. components stays Nothing when the
        ' designer created no container-owned components.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container also disposes every component that was added to it.
            components.Dispose()
        End If
        ' The base call must run on both paths so the form's own window handle and resources are
        ' still released.
        MyBase.Dispose(disposing)
    End Sub

End Class
