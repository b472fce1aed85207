' Declares the controls and private working state of a DevExpress XtraForm. The controls are text
' editors, combo boxes, save, delete, close, image-remove and preview buttons, and a preview
' control. The fields hold a Fetch service, helper objects, a MySQL connection, a company number
' and an image path. Since the class is Partial, the compiler merges these declarations with every
' other Partial xtraStudent block into one type.
Imports RaldaDor.Services
Imports GARRETRA.Common
Imports GARRETRA.Listers
Imports MySql.Data.MySqlClient
Imports GARRETRA.Printer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraStudent
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets other code in the same assembly reach these controls directly, and WithEvents
    ''' reattaches any Handles-bound handlers whenever a field is assigned a new control.
    ''' </summary>
    Friend WithEvents TXT_ROLL_NO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl30 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_DIVISION As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl31 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl32 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl33 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_ACTYPEGRPID As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_DEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl34 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_EMAIL As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CMB_VH_TYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents BTN_IMG_REM As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_PREVIEW As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl35 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_LAYOUT As DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' Printer resolves through the enclosing GARRETRA namespace, so this type is
    ''' GARRETRA.Printer.GARRETRAPreviewCtrl. Moving the class to another namespace changes how this
    ''' name resolves.
    ''' </summary>
    Friend WithEvents SASPREVIEW As Printer.GARRETRAPreviewCtrl
    Friend WithEvents TXT_COM_DT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl36 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_VEH_DT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl37 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl38 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_FEE_DT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CMB_PR_STD As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TXT_UCODE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl39 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_TUI_FEE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl40 As DevExpress.XtraEditors.LabelControl

    ''' <summary>
    ''' A class-level Dim makes these fields Private, and none has an initializer. Each reference
    ''' field therefore stays Nothing until code assigns it.
    ''' </summary>
    Dim _Services As Fetch
    Dim _COMMN As comfunc
    Dim _DATASAVE As DataSaver
    ''' <summary>
    ''' Nothing in these declarations creates, opens or closes this connection.
    ''' </summary>
    Dim _CONN As MySqlConnection
    ''' <summary>
    ''' As an Integer with no initializer, the company number is 0 until it is assigned.
    ''' </summary>
    Dim _COMPANYID As Integer
    Dim _IMG_PATH As String

    ''' <summary>
    ''' Like the other fields, this stays Nothing until it is assigned.
    ''' </summary>
    Dim _CTRLBIND As ControlBindings
End Class
