' Declares the fields of the Designer form: dozens of Windows Forms controls for page-setup
' values, display options, a font preview, a summary or detail choice, grouping choices, and
' order-by and where-clause text, plus private state such as a MySQL connection, a RepFieldGrd
' field, a user id, a screen width and two counters. Every control field is declared WithEvents,
' so a Handles clause anywhere in the class binds to whatever control that field currently holds.
' The DesignerGenerated attribute marks the class for the Windows Forms designer.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports MIVOTOR
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Designer
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new control to a WithEvents field moves its Handles bindings from the old
    ''' control to the new one, and while the field is Nothing no handler for it runs.
    ''' </summary>
    Friend WithEvents lbl_ps_magn_right As System.Windows.Forms.Label
    Friend WithEvents lbl_ps_magn_bottom As System.Windows.Forms.Label
    Friend WithEvents lbl_ps_magn_left As System.Windows.Forms.Label
    Friend WithEvents lbl_ps_magn_top As System.Windows.Forms.Label
    Friend WithEvents lbl_ps_page_width As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lbl_ps_paper_height As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lbl_ps_paper_Name As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lbl_ps_Orientation As System.Windows.Forms.Label
    Friend WithEvents lbl_ps_Orientation_head As System.Windows.Forms.Label
    Friend WithEvents btn_PageSetUp As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmb_options_sfilter As System.Windows.Forms.ComboBox
    Friend WithEvents chkBox_options_rpt_aaa_pages As System.Windows.Forms.CheckBox
    Friend WithEvents chkBox_options_pagebordrs As System.Windows.Forms.CheckBox
    Friend WithEvents chkBox_options_hightlightST As System.Windows.Forms.CheckBox
    Friend WithEvents chkBox_options_hightlightCHdrs As System.Windows.Forms.CheckBox
    Friend WithEvents chkBox_options_showNavigation As System.Windows.Forms.CheckBox
    Friend WithEvents chkBox_options_Outlines As System.Windows.Forms.CheckBox
    Friend WithEvents GpBox_5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkBox_options_actualsize As System.Windows.Forms.CheckBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Restore As System.Windows.Forms.Button
    Friend WithEvents pnl_GpBox_6 As System.Windows.Forms.Panel
    Friend WithEvents tp_Body As System.Windows.Forms.TabPage
    Friend WithEvents btn_body_Font As System.Windows.Forms.Button
    Friend WithEvents txt_body_font As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lbl_body_Preview As System.Windows.Forms.Label
    Friend WithEvents grpType As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' With AutoCheck, a RadioButton clears only the sibling buttons in the same parent container.
    ''' Each set that must be exclusive, such as Summary and Detail, has to share a parent.
    ''' </summary>
    Friend WithEvents rbSummary As System.Windows.Forms.RadioButton
    Friend WithEvents rbDetail As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkSubComp As System.Windows.Forms.CheckBox
    Friend WithEvents chkCompAddr As System.Windows.Forms.CheckBox
    Friend WithEvents chkMstComp As System.Windows.Forms.CheckBox
    Friend WithEvents chkLetterFormat As System.Windows.Forms.CheckBox
    Friend WithEvents btnLetter As System.Windows.Forms.Button
    Friend WithEvents chkCurrComp As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbGroup1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbGroup2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' txtHeight and txtGroupChar use MIVOTOR.txts rather than a standard TextBox, yet are still
    ''' declared WithEvents, so a Handles clause on them compiles only for events that type exposes.
    ''' </summary>
    Friend WithEvents txtHeight As MIVOTOR.txts
    Friend WithEvents chk_PrintLineGrp1 As System.Windows.Forms.CheckBox
    Friend WithEvents btn_Delete As System.Windows.Forms.Button
    Friend WithEvents chkAnothername As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtOrderBy As System.Windows.Forms.TextBox
    Friend WithEvents label23 As System.Windows.Forms.Label
    ''' <summary>
    ''' grpGrp1 and grpGrp2 each pair with a BIG, SMALL and NORMAL radio button, and by the
    ''' shared-parent rule above each trio stays exclusive only while its three buttons sit in the
    ''' same container.
    ''' </summary>
    Friend WithEvents grpGrp2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpGrp1 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_NORMALGrp2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_SMALLGrp2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_BIGGrp2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_NORMALGrp1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_SMALLGrp1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_BIGGrp1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtGroupChar As MIVOTOR.txts
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtWhereClause As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Until assigned, FlxCols and Services hold Nothing and _UserID and _ScreenWidth hold 0, so
    ''' any member that reads them must run after they are set.
    ''' </summary>
    Private FlxCols As RepFieldGrd
    Private _UserID As Integer
    Private _ScreenWidth As Integer
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' This one connection lives as long as the form. Calling Open on it while it is already open
    ''' throws InvalidOperationException, so each Open must be closed before the next query opens it
    ''' again.
    ''' </summary>
    Private conn As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' iExpCount and mRec both start at 0, and mRec is a Long, so it can count past
    ''' Integer.MaxValue (2,147,483,647), where an Integer increment would throw OverflowException
    ''' under VB's default overflow checking.
    ''' </summary>
    Private iExpCount As Integer
    Private mRec As Long

End Class
