' Declares the designer-maintained part of a DevExpress form class: its disposal override, the
' editors, grids, buttons and layout items placed on the form, and a block of per-instance state
' fields. The controls are declared WithEvents, so handler methods elsewhere in the class can bind
' to them with Handles clauses. The state fields have no initializers and keep their type defaults
' until something assigns them.
Imports MySql.Data.MySqlClient
Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports GARRETRA.Validators
Imports RaldaDor
Imports GARRETRA.Listers
Imports DevExpress.XtraTreeList

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class workorder
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, where managed objects must
        ' not be touched, so the container is released only on an explicit Dispose; the Nothing
        ' check covers a form whose designer never created the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own window resources are released even
        ' when the component container is skipped.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a new instance to one of these fields moves its
    ''' Handles-bound event handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents FLX_ITEMDIS As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents FLX_SHORTDIS As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TXT_VOUCHR As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CMB_CLIENTS As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TXT_ORDERNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_CONPERSN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_WO_DT As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_DEPAT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TXT_DT_VALID As DevExpress.XtraEditors.DateEdit
    Friend WithEvents IMG_COL As DevExpress.Utils.ImageCollection
    Friend WithEvents HLINK_ATCH_COPY As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents BTN_DELETE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TXT_SHRT_NAME As DevExpress.XtraEditors.TextEdit
    Friend WithEvents HLINK_REFRSH As DevExpress.XtraEditors.HyperlinkLabelControl
    ''' <summary>
    ''' The layout control arranges the form's editors; each LayoutControlItem wraps one control,
    ''' and the EmptySpaceItem entries only reserve blank space in that layout.
    ''' </summary>
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents STYLE_CTRL As DevExpress.XtraEditors.StyleController
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents HLINK_ADDNEW As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PNL_LISTER As DevExpress.XtraEditors.PanelControl
    Friend WithEvents FLX_LISTER As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl

#Region "Local Variables"
    ''' <summary>
    ''' None of these fields is initialized here, so object references start as Nothing until the
    ''' class assigns them.
    ''' </summary>
    Dim _fcol_sdis As fcol_sdis
    Dim doc_folder As String
    Dim selected_doc_file As String
    Dim _fcol_items As fcol_items
    ''' <summary>
    ''' Starts as False because Boolean fields default to False.
    ''' </summary>
    Dim edit_mode As Boolean

    Dim comon_func As GARRETRA.Common.comfunc
    Dim ctrl_binding As GARRETRA.Common.ControlBindings
    ''' <summary>
    ''' Holds no connection until one is assigned; nothing in this part opens or closes it.
    ''' </summary>
    Dim mysql_conn As MySqlConnection
    Dim service_fetch As RaldaDor.Services.Fetch
    Dim validator As GARRETRA.Validators.verify

    ''' <summary>
    ''' These Integer fields start at 0 and the String fields at Nothing, so code reading them
    ''' before assignment sees those defaults.
    ''' </summary>
    Dim company_id As Integer
    Dim ac_year As String
    Dim user_id As Integer
    Dim menu_type As Integer
    Dim book_acid As Integer
    ''' <summary>
    ''' A Color field that is never assigned holds Color.Empty rather than any visible colour.
    ''' </summary>
    Dim back_color As System.Drawing.Color
    Dim database_name As String
    Dim grid_units As String

#End Region

End Class
