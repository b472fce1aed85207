' Declares the controls of a DevExpress form: a C1FlexGrid, layout items, Close, Save and Delete
' buttons, a progress bar, a combo box, a date editor, labels, text editors and check boxes. It
' also holds private fields for a Fetch service, two MySQL connections, an OleDb connection and a
' flxCols value, and it releases its designer component container on disposal.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xtrastckentry
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Holds non-control components that the designer creates, so that Dispose can release them in
    ''' one call.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets event handlers elsewhere in this partial class bind to these controls
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents flxEntry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents pBar As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents layProgress As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbMode As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents dtEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblPRate As System.Windows.Forms.Label
    Friend WithEvents lblPcs As System.Windows.Forms.Label
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LBL_TOT_AMT As System.Windows.Forms.Label
    Friend WithEvents LBL_TOT_QTY As System.Windows.Forms.Label
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_SRATE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_PUR_RATE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_MTRWISE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_UBAR As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Dispose below does not close these connections or the service, so whatever opens them must
    ''' release them.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _oledbConn As OleDb.OleDbConnection
    Private _OLDCONN As MySql.Data.MySqlClient.MySqlConnection
    Private flxCol As flxCols

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso skips the call when no components exist, and when disposing is False (the
        ' finalizer path) no managed objects are touched.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        ' Always runs, so the base XtraForm still frees its child controls and window handle.
        MyBase.Dispose(disposing)
    End Sub
End Class
