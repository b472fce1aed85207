' Declares the fields of a DevExpress XtraForm: a print preview toolbar built from bar, sub and
' check items, its four dock areas, and layout items holding three multi-select checked combo
' boxes. It also holds private references to helper objects, a MySQL connection, a path string,
' and one object each of the types confldgr and xr_LIndex. Every field is declared without an
' initializer, so each holds Nothing until it is assigned.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports RaldaDor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCofirmac
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, any Handles clause bound to one is attached when the
    ''' field is assigned and detached when it is reassigned or set to Nothing.
    ''' </summary>
    Friend WithEvents PrintPreviewSubItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    Friend WithEvents PrintPreviewSubItem4 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    Friend WithEvents PrintPreviewBarItem27 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem28 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents BarToolbarsListItem1 As DevExpress.XtraBars.BarToolbarsListItem
    Friend WithEvents PrintPreviewSubItem3 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    ''' <summary>
    ''' The four BarDockControl fields are the top, bottom, left and right areas where the bar
    ''' manager docks toolbars.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' PrintPreviewBarCheckItem fields are toggle items whose Checked state can be read or set,
    ''' unlike the plain bar items above.
    ''' </summary>
    Friend WithEvents PrintPreviewBarCheckItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem3 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem4 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem5 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem6 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem7 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem8 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem9 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem10 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem11 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem12 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem13 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem14 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem15 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem16 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem17 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    ''' <summary>
    ''' Being a BarButtonItem, bbCngeLayout raises ItemClick when pressed, which a handler can catch
    ''' through this WithEvents declaration.
    ''' </summary>
    Friend WithEvents bbCngeLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents lcAccount As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lcGroup As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A CheckedComboBoxEdit allows several checked items and keeps them in EditValue as one
    ''' separated string, which can be empty when nothing is checked.
    ''' </summary>
    Friend WithEvents cmbGroups As DevExpress.XtraEditors.CheckedComboBoxEdit
    ''' <summary>
    ''' Like cmbGroups, this combo box and cmbParties hold several checked values in one EditValue
    ''' string, so code reading them has to split the string and handle the empty case.
    ''' </summary>
    Friend WithEvents cmbCompany As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbParties As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem

    ''' <summary>
    ''' These helper references also start as Nothing, so calling a member on one before it is
    ''' assigned throws NullReferenceException.
    ''' </summary>
    Private _Validator As GARRETRA.Validators.verify
    Private _Common As GARRETRA.Common.ControlBindings
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' This reference field starts as Nothing, so it must be assigned before any query can use it.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Holds Nothing rather than a path until assigned, so string operations on it need a guard.
    ''' </summary>
    Private _IndxLayOutPath As String
    ''' <summary>
    ''' Declared with their own type names and no initializer, these two fields likewise start as
    ''' Nothing.
    ''' </summary>
    Private _confledger As confldgr
    Private _xr_LIndex As xr_LIndex

End Class
