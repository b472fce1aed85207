' Declares part of a DevExpress XtraForm: its designer-style disposal of the component container,
' the layout, grid and picture controls it references, and private fields for a MySQL connection,
' a fetch service, numeric identifiers, format text and Boolean options. All fields start at their
' type defaults (Nothing, 0 or False) until assigned.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Imports GARRETRA.Classes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class pretrnfrm
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base disposal run even if disposing the component container
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; components stays Nothing if no container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base XtraForm releases its own controls and window handle here.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new instance moves
    ''' those handlers to it.
    ''' </summary>
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents SimpleLabelItem1 As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents SimpleLabelItem4 As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents lbl_totQty As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents lbl_totAmt As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem6 As DevExpress.XtraLayout.EmptySpaceItem

#Region " /*----  Variables  ----*/ "
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _MENU_TYPE As Integer
    Private _MENU_NAME As String
    Private _MENU_AC_NAME As String
    Private _COMPANYID As Integer
    Private _USERID As Integer
    Private _ACYEAR As String
    Private _EPTID As Integer
    Private _MENUACID As Integer
    Private _common As GARRETRA.Common.ControlBindings

    Private _DSERIAL As String

    Private EDIT_MODE As Boolean
    Private COMPANY_DESIMALS_FORMAT As String
    Private REPEAT_PARTY_ACCOUNT As Boolean
    Private ROUNDOFF_NET_AMT As Boolean

    Private VALIDATOR As GARRETRA.Validators.verify
    Private EvaluatEv As ExpressionEv.ComputeExpressions

    Private _BCKCOLOR As System.Drawing.Color
    Private BARCODE_ENTRY As Boolean
    ''' <summary>
    ''' Dim at class level declares a Private field.
    ''' </summary>
    Dim flxALCols As AddLessCols

    ''' <summary>
    ''' Both amounts are Double, so sums of decimal values can carry small binary rounding errors.
    ''' </summary>
    Private NET_AMOUNT As Double
    Private ACTUAL_NET_AMOUNT As Double

    Private AddLessDSet As DataSet
    Private SINGLE_ACCOUNT_POSTING As Boolean
    Private AC_POSTING As String

    Private BILL_MOVE_SELECTED_ACTION As String
    Private DEFAULT_PARTY_ID As Integer
    Private MERGEROW As Boolean
#End Region

End Class
