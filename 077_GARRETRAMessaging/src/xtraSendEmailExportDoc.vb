' Declares the controls and the class-level state of a DevExpress form, and overrides Dispose to
' release its component container. Every control field is declared WithEvents, so Handles clauses
' elsewhere in the class bind to whatever instance is assigned to that field. The Dim fields below
' hold the shared state that the class's instance methods read and write between calls.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Printer

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraSendEmailExportDoc
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets any code in the same assembly reach these controls, and assigning a new instance
    ''' to a WithEvents field rewires its Handles-bound event handlers automatically.
    ''' </summary>
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PNL_MAIN As DevExpress.XtraEditors.PanelControl
    Friend WithEvents RBGRP_MAILTO As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_DT_FROM As C1.Win.C1Input.C1DateEdit
    Friend WithEvents TXT_DT_TO As C1.Win.C1Input.C1DateEdit
    Friend WithEvents BTN_SEND As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_FILTER As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents FLXGRD As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents HLNK_SETTING As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents PNL_SETTING As DevExpress.XtraEditors.PanelControl
    Friend WithEvents TXT_NAME As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_EMAIL As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SMTP_SRVR As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_PASSW As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CHK_REQAUTH As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents TXT_SMTP_PROT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CHK_SSL_REQ As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents BTN_OK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PBAR_CTRL As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents BTN_EXPORT As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CMB_FORMAT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_EXP_TO As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' The five TileViewColumn fields that follow hold columns of a TileView, which is the type of
    ''' SRCH_PARTYView.
    ''' </summary>
    Friend WithEvents SLOOKUP_PARTY As DevExpress.XtraEditors.SearchLookUpEdit
    Friend WithEvents SRCH_PARTYView As DevExpress.XtraGrid.Views.Tile.TileView
    Friend WithEvents tvcol_party_acname As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_address As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_city As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_phone As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_balance As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents CmbMenu As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_WAPP As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCleanWappFolder As DevExpress.XtraEditors.SimpleButton

    ''' <summary>
    ''' Dim at class level makes these fields Private to the form, and each one keeps its default
    ''' until a method assigns it, so reference fields such as this MySqlConnection start as
    ''' Nothing.
    ''' </summary>
    Dim _CONN As MySqlConnection
    Dim _COMN As comfunc
    Dim _DATASAVER As DataSaver
    Dim _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' The Integer fields start at 0 until assigned.
    ''' </summary>
    Dim _COID As Integer
    Dim menu_type As Integer
    ''' <summary>
    ''' Until it is assigned, this field holds the Enumerations.PRINTMODEL value whose underlying
    ''' number is 0.
    ''' </summary>
    Dim print_model As Enumerations.PRINTMODEL
    Dim WhatsAppType As Integer
    ''' <summary>
    ''' These String fields start as Nothing, not as an empty string, so code reading them before
    ''' assignment must allow for Nothing.
    ''' </summary>
    Dim WhatsAppToken As String
    Dim WhatsAppKeyDir As String
    Dim WhatsAppDocDir As String

    Dim parentform As Form
    Dim comNature As String

    Private _fcol As fcol

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is False when the finalizer runs this method, and managed objects
        ' must not be touched then. The Nothing check covers a form whose designer code never
        ' created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not components existed, so the form's own controls and
        ' window handle are still released.
        MyBase.Dispose(disposing)
    End Sub

End Class
