' Declares the DevExpress text, date and tab editors, their layout groups and items, and the
' private working state of a form class. Each control field is Friend WithEvents, so Handles
' clauses in the class follow the control assigned to the field. The state fields are only
' declared here; they hold their type's default value until other code in the class assigns them.
Imports MySql.Data.MySqlClient


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraCutting
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a different TextEdit to one moves its
    ''' Handles-bound event handlers to the new instance.
    ''' </summary>
    Friend WithEvents TXT_PRO_NAMT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_PRO_DIS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_PRO_GAMT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_PRO_RATE As DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' In DevExpress layout, a LayoutControlGroup arranges the LayoutControlItems under it, and
    ''' each item hosts one editor with its caption.
    ''' </summary>
    Friend WithEvents LayoutControlGroup5 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem32 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_INTEREST As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup6 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_SND_AMT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_SND_RATE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_SND_PCS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem34 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem35 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem36 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_CST_RATE_MTRS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_CST_MARGIN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_CST_RATE_PCS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem37 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem38 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_CST_INCOM_PCS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The tab control holds two pages, so the editors on one page are hidden while the other page
    ''' is selected.
    ''' </summary>
    Friend WithEvents TAB_CTRL As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    ''' <summary>
    ''' This second LayoutControl and its group arrange their editors apart from any other layout
    ''' control on the form.
    ''' </summary>
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup7 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents TXT_BOX As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_DHARA As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem41 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem42 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_PACKING As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem39 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_PACK_TOTL As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem40 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_DHARA_TOTL As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem43 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_MARGIN_TOTL As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem44 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' An EmptySpaceItem takes up unused layout space, so the items next to it keep their size
    ''' instead of stretching.
    ''' </summary>
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' TXT_DATE is a DateEdit, so its value comes from a date picker rather than free text.
    ''' </summary>
    Friend WithEvents TXT_DATE As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Dim at class level makes these fields private. None are created here, so each is Nothing
    ''' until it is assigned.
    ''' </summary>
    Dim _DATASAVER As GARRETRA.Common.DataSaver
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' The Imports of MySql.Data.MySqlClient lets MySqlConnection appear here without a namespace.
    ''' </summary>
    Dim _CONN As MySqlConnection
    Dim _validator As GARRETRA.Validators.verify
    Dim _COMNFNC As GARRETRA.Common.comfunc
    ''' <summary>
    ''' These Integer fields default to zero until set, and the String fields default to Nothing.
    ''' </summary>
    Dim _COMPANYID As Integer
    Dim _USER_ID As Integer
    Dim _AC_YEAR As String
    Dim _EPT_ID As Integer
    ''' <summary>
    ''' Color is a structure, so this field starts as Color.Empty rather than Nothing.
    ''' </summary>
    Dim _BCKCOLOR As Color
    Dim _MENU_TYPE As Integer
    Dim _MENU_NAME As String
    Dim _MENU_AC_NAME As String
    Dim _DSERIAL As String
    ''' <summary>
    ''' _EDITMODE starts as False until it is set.
    ''' </summary>
    Dim _EDITMODE As Boolean
    Dim _fcol As fcol

End Class
