' Declares the controls and per-form state of a DevExpress XtraForm partial class: print-preview
' toolbar items, the four bar dock areas, layout items, a print button, three multi-select filter
' lists and one check box. Private fields follow for a data service, control bindings, helper
' functions, a validator, a MySQL connection, company and user ids, report path, file and tag, a
' saved-layout flag, a DataTable and an xtraProStockDetailRepo report. No field is assigned here,
' so each starts as Nothing, zero or False until the class sets it.
Imports System.ComponentModel
Imports DevExpress.XtraReports.UI
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xtraProStockDetail
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents turns each field into a property whose setter detaches Handles-clause handlers
    ''' from the old instance and attaches them to the new one, so replacing a control through its
    ''' field keeps its handlers, while setting it to Nothing drops them.
    ''' </summary>
    Friend WithEvents PrintPreviewBarItem23 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem24 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem25 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem26 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    ''' <summary>
    ''' PreviewBar2 and PreviewBar3 are separate bar containers; which items sit on each is set when
    ''' the bars are populated, not by the order of these declarations.
    ''' </summary>
    Friend WithEvents PreviewBar2 As DevExpress.XtraPrinting.Preview.PreviewBar
    Friend WithEvents PrintPreviewStaticItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    ''' <summary>
    ''' BarStaticItem1 and BarButtonItem1 use the general XtraBars types rather than the
    ''' print-preview item types declared around them.
    ''' </summary>
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents ProgressBarEditItem1 As DevExpress.XtraPrinting.Preview.ProgressBarEditItem
    ''' <summary>
    ''' The progress-bar and zoom-track-bar repository items only hold editor settings; a bar edit
    ''' item shows such an editor only after a repository item is assigned to its Edit property.
    ''' </summary>
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents PrintPreviewBarItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PrintPreviewStaticItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    Friend WithEvents ZoomTrackBarEditItem1 As DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents PreviewBar3 As DevExpress.XtraPrinting.Preview.PreviewBar
    Friend WithEvents PrintPreviewSubItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    Friend WithEvents PrintPreviewSubItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    Friend WithEvents PrintPreviewSubItem4 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    Friend WithEvents PrintPreviewBarItem27 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem28 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents BarToolbarsListItem1 As DevExpress.XtraBars.BarToolbarsListItem
    Friend WithEvents PrintPreviewSubItem3 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    ''' <summary>
    ''' These four BarDockControl fields are the top, bottom, left and right docking areas that a
    ''' bar manager uses to place bars along the form's edges.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' Seventeen check items are declared here, numbered 1 to 17; the numeric suffixes only keep
    ''' the names unique and say nothing about each item's command.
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
    ''' The layout control items numbered 11, 15, 21, 22 and 23 are listed out of order, so their
    ''' numbers do not show where they sit in this group.
    ''' </summary>
    Friend WithEvents layoutGrp As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents bItemCngLayout As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' btnPrint is a plain SimpleButton, apart from the preview bar items, so a click raises its
    ''' own Click event.
    ''' </summary>
    Friend WithEvents btnPrint As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The group, size and product lists follow the same EditValue rule, so each can independently
    ''' hold no selection at all.
    ''' </summary>
    Friend WithEvents CHK_CMB_PROGRP As DevExpress.XtraEditors.CheckedComboBoxEdit
    ''' <summary>
    ''' Like the group list, the size list is a CheckedComboBoxEdit, so by default its EditValue
    ''' holds all checked values joined by a separator, not a single key.
    ''' </summary>
    Friend WithEvents CHK_CMB_PROSIZE As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents CHK_CMB_PRODUCT As DevExpress.XtraEditors.CheckedComboBoxEdit
    ''' <summary>
    ''' CHK_ONCCD is a single CheckEdit, so it holds one on/off state (or an indeterminate one if
    ''' graying is allowed) rather than a list of selections.
    ''' </summary>
    Friend WithEvents CHK_ONCCD As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem


#Region "GLOBAL DECLARATIONS"

    'Database Script DECLARATION
    Private _Services As Fetch

    'Common Control DECLARATION
    Private _COMN_CTRLS As ControlBindings

    'COMMON FUNCTIONS
    Private _COMN_FUNC As comfunc

    'VALIDATOR DECLARATION
    Private _validator As verify

    'Connection DEclaration
    Private _CONN As MySqlConnection

    'COMPANY ID
    Private _COMPANYID As Integer

    'REPORT PATH
    Private _REPX_PATH As String

    'Report File
    Private _REPX_FILE As String

    'Report TAG
    Private _REP_TAG As Integer

    'User Id Declaration
    Private _USERID As Integer

    'Check Variable if layout options saved earlier.
    Private _LOADSAVEDCTRLDATA As Boolean

    'GLOBALLY DECLARE DATATABLE
    Private _reportTble As DataTable

    'Declare Property Of XtraProReport form
    Private _xtraProReports As xtraProStockDetailRepo

#End Region


End Class
