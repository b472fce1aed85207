' Declares the controls and private working fields of a DevExpress form, and overrides Dispose to
' release the designer's component container before the base form disposes itself. The controls
' include layout items, two C1FlexGrid grids, buttons, a text box, two numeric editors and an
' image list. The fields hold service, validation, saving, configuration, messaging and MySQL
' connection objects for the rest of the class.
Imports System.Drawing.Drawing2D
Imports GARRETRA.Core.Config
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Core
Imports GARRETRA.Common
Imports C1.C1Excel
Imports GARRETRA.Validator.Interface

#Disable Warning BC2008 ' No accessible Shared method with the correct signature found for the 'Main' entry point.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xtraPurchase
#Enable Warning BC2008 ' No accessible Shared method with the correct signature found for the 'Main' entry point.
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose(True) call and only when the
        ' container exists; a finalizer call with disposing False skips this managed cleanup.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on every path, so the form's own handle and child controls are
        ' released even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in this class bind to these controls' events;
    ''' reassigning a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents layoutEntry As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txt_vhno As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents flxEntry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnoldbills As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblKeys As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents flxTotal As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_SMS As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents NUM_EDIT_PCS As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents NUM_EDIT_QTY As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents ImgLst As ImageList

    ''' <summary>
    ''' Class-level Dim makes these fields Private; none is assigned here, so each reference starts
    ''' as Nothing until another member of the class sets it.
    ''' </summary>
    Dim _Services As RaldaDor.Services.Fetch
    Dim _Validator As Validators.verify
    Dim _comndatasaver As DataSaver
    Dim _COMNFNC As comfunc
    Dim _CONFIG As ConfigReader
    Dim _CONN As MySqlConnection

    ''' <summary>
    ''' Color is a structure, so this field starts as Color.Empty rather than Nothing.
    ''' </summary>
    Dim _BCKCOLOR As Color
    Dim _Messaging As Messaging.ManageMessages

    Dim flxcols As flxcol
End Class
