' Declares the controls of a DevExpress XtraForm and the private fields the form uses while it
' runs. The controls include a tab page, layout items, separators and labels, a print preview
' control, back and preview buttons, a title text box, a paid check box, a company combo box and a
' C1FlexGrid. The class is Partial, so these declarations combine with the form's other partial
' parts into one class. The private fields hold a MySQL connection, services, a saver, a
' validator, a printer, config and binding helpers and several ids.
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core
Imports GARRETRA.Validators
Imports C1.Win.C1FlexGrid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xtraRGDispatch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Typed as IContainer, the component-model interface that groups components so that their
    ''' lifetimes can be managed together.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets methods of this class attach to each control's events with Handles
    ''' clauses, and lets other code in the same assembly reach the control.
    ''' </summary>
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem30 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem31 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents SimpleSeparator2 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents SASPREVIEW As GARRETRA.Printer.GARRETRAPreviewCtrl
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem34 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_BACK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem35 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_PREVIEW As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem36 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl3 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem37 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleLabelItem1 As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents SimpleLabelItem2 As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents TXT_TITLE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_PAID_RG As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem38 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' Declared with its fully qualified type name even though C1.Win.C1FlexGrid is imported above,
    ''' so this line does not depend on that import.
    ''' </summary>
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem39 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleLabelItem3 As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents SimpleSeparator3 As DevExpress.XtraLayout.SimpleSeparator

    ''' <summary>
    ''' These fields are not WithEvents, so Handles clauses cannot bind to their events. Each one
    ''' stays Nothing until code assigns it.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySqlConnection
    Private _COMNFNC As comfunc
    Private _DATASAVER As DataSaver
    ''' <summary>
    ''' The Integer fields start at 0 and _ACYEAR starts as Nothing until they are assigned, so code
    ''' that reads them before then gets those defaults.
    ''' </summary>
    Private _CURRENT_COMPANY As Integer
    Private _USERID As Integer
    Private _COMPANY_ID As Integer
    Private _ACYEAR As String
    Private _CNFGREADER As ConfigReader
    Private _VALIDATOR As verify
    Private _Printer As Printer.Printer
    Private _CTRLBIND As ControlBindings
    Private _MNUTYPE As Integer
    Private _fcols As fcols
End Class
