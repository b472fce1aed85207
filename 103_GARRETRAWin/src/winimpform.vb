' Designer half of a Windows Forms form: it declares the form's controls (radio buttons, progress
' bars, labels, a text box and buttons) and private fields for a database name, two MySQL
' connections and helper objects. Dispose frees the designer's component container before the base
' form releases its own resources.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Math
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class winimpform
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Checking disposing means the container is only touched on an explicit Dispose, not
            ' from the finalizer; the Nothing check covers a form whose designer added no
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still frees its window handle even if disposing
            ' the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers declared with Handles bind to these controls, and Friend
    ''' makes them reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lbl_coid As System.Windows.Forms.Label
    Friend WithEvents lbl_pro_mens As System.Windows.Forms.Label
    Friend WithEvents pbar_menus As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents pbar_vhrs As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents lbl_pro_vhrs As System.Windows.Forms.Label
    Friend WithEvents rb_greypurc As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_comtblk As System.Windows.Forms.TextBox
    Friend WithEvents lbl_pro_mens_cnt As System.Windows.Forms.Label
    Friend WithEvents lbl_pro_vhrs_cnt As System.Windows.Forms.Label
    Friend WithEvents rb_millin As System.Windows.Forms.RadioButton
    Friend WithEvents rb_hndin As System.Windows.Forms.RadioButton
    Friend WithEvents rb_pur_stock As System.Windows.Forms.RadioButton
    Friend WithEvents BTN_CLEAN As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_GREYSTOCK As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BTN_SETROLL As System.Windows.Forms.Button
    Friend WithEvents rb_sreturn As System.Windows.Forms.RadioButton
    Friend WithEvents rb_purreturn As System.Windows.Forms.RadioButton
    Friend WithEvents rb_part_receipt As System.Windows.Forms.RadioButton
    Friend WithEvents rb_part_payment As System.Windows.Forms.RadioButton
    Friend WithEvents rb_desgn_orderstk As System.Windows.Forms.RadioButton
    Friend WithEvents rb_STOK_TRNSFER As System.Windows.Forms.RadioButton
    Friend WithEvents RB_CHALN_STK As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' None of these private fields has an initializer, so the strings, connections and helpers are
    ''' all Nothing until some code assigns them; anything that uses them must run after that.
    ''' </summary>
    Private DATABASE As String
    Private Services As RaldaDor.Services.Fetch
    Private comn_func As GARRETRA.Common.comfunc
    Private CONN As MySql.Data.MySqlClient.MySqlConnection
    Private CONN_PREYR As MySql.Data.MySqlClient.MySqlConnection
    Private company_name As String

End Class
