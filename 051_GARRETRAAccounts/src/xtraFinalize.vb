' Declares one part of a DevExpress form class: the editors, buttons, picture edits and layout
' items it arranges, and the private state it keeps. The editors include two date pickers, two
' percentage boxes and four total boxes, alongside back and load buttons and three picture edits.
' The state holds a MySQL connection, company and user ids, three DataSets, a printer object and
' several Double amounts. Nothing here assigns any field, so every reference starts as Nothing and
' every number as zero until other members of the class set them.
Imports MySql.Data
Imports GARRETRA.Validators
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraLayout
Imports GARRETRA.Common
Imports DevExpress.XtraBars
Imports GARRETRA.Printer

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraFinalize
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets other code in the assembly reach these controls and lets methods bind
    ''' to their events with Handles clauses; reassigning a WithEvents field moves those handlers
    ''' onto the new instance.
    ''' </summary>
    Friend WithEvents TXT_FOM_DT As DevExpress.XtraEditors.DateEdit
    Friend WithEvents TXT_TO_DATE As DevExpress.XtraEditors.DateEdit
    Friend WithEvents TXT_GP_PERC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_NP_PERC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BTN_TRDING_BCK As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' LayoutControlItem cells host a single control inside the layout, while EmptySpaceItem cells
    ''' hold no control and only take up room between the cells around them.
    ''' </summary>
    Friend WithEvents LayoutControlItem31 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_PL_BACK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem32 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem6 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_BS_BACK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem7 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents PIC_TRAD As DevExpress.XtraEditors.PictureEdit
    ''' <summary>
    ''' IMG_COLL is the only image collection on the form, declared next to the three PictureEdit
    ''' controls.
    ''' </summary>
    Friend WithEvents IMG_COLL As DevExpress.Utils.ImageCollection
    Friend WithEvents PIC_BS As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents PIC_PL As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LayoutControlGroup9 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem34 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem35 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem30 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem36 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup10 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup11 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup12 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' TextEdit keeps its value as text, so any arithmetic on the totals shown in these boxes needs
    ''' a conversion from the displayed string.
    ''' </summary>
    Friend WithEvents TXT_TOT_SALES As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup13 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem8 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TXT_TOT_DRNOTE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_TOT_CRNOTE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_TOT_GR As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem37 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem38 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem39 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem9 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem10 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem11 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem12 As DevExpress.XtraLayout.EmptySpaceItem

    ''' <summary>
    ''' Unlike the controls above, these fields are not WithEvents, so no event handlers can be
    ''' wired to them through Handles clauses.
    ''' </summary>
    Private validator As verify
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' CONN is one MySqlConnection held for the whole form instance; it stays Nothing until
    ''' something assigns it.
    ''' </summary>
    Private CONN As MySqlConnection
    Private COMPANY_ID As Integer
    Private USER_ID As Integer
    Private DTBLE_COMPANY As DataTable
    Private grdcols As grdcol
    Private AC_YEAR As String
    Private COMPANY_DESIMALS_FORMAT As String
    ''' <summary>
    ''' GROSS_AMT and NET_AMT are Double, so sums kept in them carry binary floating-point rounding
    ''' rather than exact decimal amounts.
    ''' </summary>
    Private GROSS_AMT As Double
    Private NET_AMT As Double
    ''' <summary>
    ''' LOADING_AC_NAMES defaults to False until set.
    ''' </summary>
    Private LOADING_AC_NAMES As Boolean
    Private ctrlBind As ControlBindings
    Private common As comfunc
    Private _CoNature As String
    ''' <summary>
    ''' Dim at class level declares private fields, so these DataSets, the printer and the three
    ''' menu tags are as private as the fields above.
    ''' </summary>
    Dim DSET_TRADE As DataSet
    Dim DSET_PL As DataSet
    Dim DSET_BS As DataSet
    Dim _Printer As GARRETRA.Printer.Printer
    ''' <summary>
    ''' The three integer tags start at 0 until assigned.
    ''' </summary>
    Dim _TRAC_MENU_TAG As Integer
    Dim _PLAC_MENU_TAG As Integer
    Dim _BS_MENU_TAG As Integer

    ''' <summary>
    ''' net_sales is a further Double amount kept apart from GROSS_AMT and NET_AMT; like them it
    ''' starts at 0.0.
    ''' </summary>
    Private net_sales As Double
End Class
