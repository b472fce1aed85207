' Partial form class holding the control fields for a Windows Forms screen: combo boxes, text
' boxes, check boxes, labels, masked date boxes and Infragistics group boxes. It also declares
' private state, including a MySqlConnection and a RaldaDor.Services.Fetch object. Its Dispose
' override releases the designer's component container before handing cleanup to the base Form.
Imports MySql.Data.MySqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GARRETRA.Common
Imports GARRETRA.License
Imports System.Math
Imports System.IO.File
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class compmstform
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents, so any method on this class with a matching Handles
    ''' clause is wired to its events automatically when the field is assigned.
    ''' </summary>
    Friend WithEvents cmb_decimals As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txt_accode As System.Windows.Forms.TextBox
    Friend WithEvents btn_del As System.Windows.Forms.Button
    Friend WithEvents cmb_coyear As System.Windows.Forms.ComboBox
    Friend WithEvents gp_main As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lbl_to_dt As System.Windows.Forms.Label
    Friend WithEvents gp_filters As Infragistics.Win.Misc.UltraGroupBox
    ''' <summary>
    ''' Masked text boxes constrain typed input to a mask, so a date read from them still arrives as
    ''' text and must be parsed.
    ''' </summary>
    Friend WithEvents txt_to_dt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_frm_dt As System.Windows.Forms.Label
    Friend WithEvents txt_frm_dt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtCoGroup As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TXT_CIN As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TXT_BAK_02 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TXT_BAK_01 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents CHK_STAX As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_ASK_ADAT As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_AUTO_PRETRN As System.Windows.Forms.CheckBox
    Friend WithEvents TXT_PINCD As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TXT_SMS_SNR_ID As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TXT_SMS_KEY As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TXT_SMS_USR As System.Windows.Forms.TextBox
    Friend WithEvents cmbMsmeType As ComboBox
    Friend WithEvents Label31 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents txtMsmeNo As TextBox
    Friend WithEvents txtMsmeDate As TextBox

    ''' <summary>
    ''' Private state that none of the code shown here reads or assigns.
    ''' </summary>
    Private ComTypeID As Int32
    Private _StateKode As Integer
    Private ErrString As Boolean
    Private _UserID As Integer
    Private _AcYear As String
    Private Services As RaldaDor.Services.Fetch
    Private sCoNature As String
    ''' <summary>
    ''' Dispose below releases only the components container, and this connection is not part of it.
    ''' </summary>
    Private conn As MySqlConnection
    Private _WebServices As WebServices

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, which means Dispose was
        ' called explicitly rather than from finalization. The container can be Nothing when the
        ' form holds no component needing it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call is still needed on every path, because it releases the window handle and
        ' the child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
