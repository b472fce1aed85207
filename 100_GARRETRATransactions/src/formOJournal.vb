Imports System.Drawing.Printing
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports GARRETRA.Printer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class formOJournal
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem

    Private USER_ID As Integer
    Private _COMN_FNC As comfunc
    Private validator As verify
    Private AC_YEAR As String
    Private BILL_MOVE_SELECTED_ACTION As String
    Private EDIT_MODE As Boolean
    ''' <summary>
    ''' Dim at class level gives Private access, the same as the fields around it.
    ''' </summary>
    Dim _MNU_TYPE As Integer
    Private _billid As Integer
    Private _alcode As Integer
    Private _alrate As Double
    Private _alonamount As Double
    Private _bbalance As Integer
    Private _autopost As String
    Private _REC1CLDT As String
    Private _REC2TICK As String
    Private _REC2CLDT As String
    Private _RECSLIP As String
    ''' <summary>
    ''' VB names ignore case, so EditMode and EDIT_MODE are still two separate flags because of the
    ''' underscore; setting one leaves the other unchanged.
    ''' </summary>
    Private EditMode As Boolean

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when the call comes from the finalizer, and managed objects must not
        ' be touched then. components stays Nothing when the designer added nothing that needs
        ' disposing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own handle and child controls are
        ' released even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub
End Class
