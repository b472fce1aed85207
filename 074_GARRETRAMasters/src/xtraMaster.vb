' Declares the editor controls and the per-form state of a DevExpress XtraForm as class-level
' fields, so every member of the class shares one database connection, one set of identifiers and
' one set of controls. The controls are Friend WithEvents, which lets event handlers bind to them
' through Handles clauses. The remaining fields are private Dim declarations that hold their type
' defaults (Nothing, 0 or False) until assigned.
Imports MySql.Data.MySqlClient
Imports GARRETRA.License
Imports GARRETRA.Options

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xtraMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields re-attach any Handles-clause handlers whenever a new control is assigned,
    ''' so replacing one of these controls at run time keeps its event wiring; Friend makes each
    ''' control reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents PIC_TRACK_PROGRS As PictureBox
    Friend WithEvents TXT_SP_DISC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl73 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_RD_AMT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl71 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CHK_ECOMRCE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents TXT_FLD_RATE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl75 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl76 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CmbInvLayout As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl74 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_OWNER As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl77 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_MSME_NO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl78 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' TXT_MSME_DT is a DateEdit rather than a TextEdit like its neighbours, so its value is
    ''' handled as a date, not free text.
    ''' </summary>
    Friend WithEvents TXT_MSME_DT As DevExpress.XtraEditors.DateEdit
    Friend WithEvents TXT_BOXLESS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl79 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_TCS_RATE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl80 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_WAPMOB As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl81 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents TXT_DISP_TO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl82 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_REF_ITEM As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl83 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl84 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbMsmeType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl85 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl86 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbBusinessType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbCustomerType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl87 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_RETAILCB As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtExortCommRate As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl88 As DevExpress.XtraEditors.LabelControl

    ''' <summary>
    ''' Delegate-typed fields stay Nothing until assigned, and invoking one while it is Nothing
    ''' throws a NullReferenceException.
    ''' </summary>
    Dim ShowProgress As ShowProgressDelegate
    Dim GetWebResponse As GetWebResponseDelegate
    Dim _Services As RaldaDor.Services.Fetch
    Dim _COMN As GARRETRA.Common.comfunc
    Dim _CTRLBIND As GARRETRA.Common.ControlBindings

    ''' <summary>
    ''' A single connection held at class level, so every query made through this field shares its
    ''' open or closed state.
    ''' </summary>
    Dim _CONN As MySqlConnection
    Dim _WebService As WebService
    Dim _AppOption As GetOption
    ''' <summary>
    ''' Integer fields start at 0 and String fields at Nothing until set.
    ''' </summary>
    Dim _COID As Integer
    Dim _USERID As Integer
    Dim _CONATURE As String
    Dim _ACYEAR As String
    ''' <summary>
    ''' Both DataTable fields are Nothing until assigned, so reading their rows before then throws.
    ''' </summary>
    Dim _dTble As DataTable
    ''' <summary>
    ''' Boolean fields default to False, so _EDITMODE and _BLOCK_CLICK both start False.
    ''' </summary>
    Dim _EDITMODE As Boolean
    Dim _DBNAME As String
    Dim _DTBLE_AGENT_DATA As DataTable
    Dim _BLOCK_CLICK As Boolean
    Dim _grdcoltrack As grdcoltrack
    Dim _flxCol As flxCol
    Dim _grdcolsubs As grdcolsubs
End Class
