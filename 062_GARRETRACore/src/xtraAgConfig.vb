' Declares part of a DevExpress XtraForm made of check boxes, text boxes and a combo box, each
' paired with a layout item that places it in the form's layout control. It also declares private
' fields for a MySQL connection, a database name and helper objects. Nothing here assigns those
' fields, so each stays Nothing until the class sets it.
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraAgConfig
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Empty space items hold no editor and only pad the layout around the controls.
    ''' </summary>
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' WithEvents lets methods of this class handle this editor's events with Handles clauses.
    ''' </summary>
    Friend WithEvents CHK_SHOW_TAG_PSTREG As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_CONCT_PSTREG_PAY As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem34 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A TextEdit exposes its content as text, so any numeric use of this value needs a conversion
    ''' that can fail on empty input.
    ''' </summary>
    Friend WithEvents TXT_LMT_DAYS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LCTRL_LDAYS As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_SIGN_RECD_CINFIM As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem35 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The combo box offers its items as choices, and the selected item comes back as an Object.
    ''' </summary>
    Friend WithEvents CMB_PAYSLP_TYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem36 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_ENBL_PURCH_ORDER As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem37 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_STAXPERC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem39 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_GEN_SALCHLAN As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem40 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_COMM_DEL_ZERO As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem41 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_AG_SHOW_GRAMT_GST As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem38 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_AG_SHOW_RDDIS As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem43 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_CUST_GRP_PAY As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem44 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CHK_AG_CLEAR_BILL_PAYDEL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem42 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Class-level Dim fields are Private, so only code in this class, including its other partial
    ''' parts, can reach them.
    ''' </summary>
    Dim _Services As Fetch
    ''' <summary>
    ''' A MySqlConnection must be opened before commands run on it and should be closed when the
    ''' form is done with it.
    ''' </summary>
    Dim _CONN As MySqlConnection
    Dim _DATABASE As String
    Dim _READER As ConfigReader
    Dim _COMNFUNC As comfunc
    Dim _PARANTFRM As System.Windows.Forms.Form

End Class
