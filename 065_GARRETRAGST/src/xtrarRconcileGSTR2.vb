' Declares the controls and state of a DevExpress form whose layout holds two pairs of C1FlexGrid
' grids (a detail grid and a totals grid for each return), a JSON path box, month and data
' selectors, action buttons, a progress bar, a tab control with a print preview, and a timer.
' Module fields hold a MySQL connection, company, year and user identifiers, and integers for the
' current row, bill and match count. Dispose releases the designer container before the base form.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Validators

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xtrarRconcileGSTR2
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Editors linked to this StyleController take their appearance from it, so a style change here
    ''' reaches all of them at once.
    ''' </summary>
    Friend WithEvents STYLE_CTRL As DevExpress.XtraEditors.StyleController
    ''' <summary>
    ''' Each control is placed through a LayoutControlItem in this LayoutControl's group rather than
    ''' by fixed coordinates, so moving a control means editing its layout item.
    ''' </summary>
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A ButtonEdit is a text box with embedded buttons, and WithEvents lets a handler react to its
    ''' ButtonClick.
    ''' </summary>
    Friend WithEvents TXT_JSON As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents FLX_GSTR2 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_GSTR1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' This is an EmptySpaceItem rather than a label control; a layout item can still show text
    ''' through its Text property.
    ''' </summary>
    Friend WithEvents LBL_GSTR1_MSG As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_MATCH As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CMB_DATA As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    ''' <summary>
    ''' CheckedComboBoxEdit lets several months be ticked at once, so its value can hold more than
    ''' one item.
    ''' </summary>
    Friend WithEvents CMB_MONTH As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LBL_GSTR2_MSG As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FLX_GSTR1_TOT As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_LOADJSON As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FLX_GSTR2_TOT As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_INC_HANDWORK As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TAB_CTRL As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents BTN_PREVIEW As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_FIX As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents SASPREVIEW As Printer.GARRETRAPreviewCtrl
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_BACK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' Because it is declared WithEvents, a Tick handler can be attached with Handles; Tick fires
    ''' only while the timer is enabled.
    ''' </summary>
    Friend WithEvents TMR As Timer
    Friend WithEvents LBL_COUNTER As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_MANUAL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem6 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_LOD_FIX As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem

#Region "Fields"
    ''' <summary>
    ''' Class-level Dim fields are Private, and the Int32 fields start at 0 until code assigns them.
    ''' </summary>
    Dim _Services As RaldaDor.Services.Fetch
    Dim _CONN As MySqlConnection
    Dim _COMON As comfunc
    Dim _CTRLBIND As ControlBindings
    Dim _VALIDATOR As verify
    Dim _COID As Int32
    Dim _ACYEAR As String
    Dim _USERID As Int32
    Dim _CURRENT_ROW As Int32
    Dim _CURRENT_BILL_ID As Int32
    Dim _MATCHED As Int32
    ''' <summary>
    ''' Unlike the Int32 fields, this String starts as Nothing, not an empty string.
    ''' </summary>
    Dim _JSON_MONTH As String
    Private _fcol As fcol
    Private _fcolgst2 As fcolgst2
#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds no container-owned components, and
        ' disposing is False on the finalizer path, where managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed whether or not the guard above ran, so its own resources are
        ' always released.
        MyBase.Dispose(disposing)
    End Sub

End Class
