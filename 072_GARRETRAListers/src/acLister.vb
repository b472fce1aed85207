' Declares the designer half of a DevExpress XtraForm: the controls it owns, a set of private
' fields for database, configuration and validation state, and the Dispose override that releases
' the designer's component container. Being a partial class, its fields are visible to every other
' part of acLister, which holds whatever logic reads or changes them.
Imports DevExpress.XtraGrid
Imports System.Data
Imports System.Data.OleDb
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports RaldaDor

Imports GARRETRA.Core
Imports GARRETRA.Common

Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Core.ConfigReader
Imports GARRETRA.Validators


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class acLister
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these controls WithEvents lets any method with a Handles clause on them be
    ''' attached automatically, and reassigning one of these fields moves those handlers to the new
    ''' control.
    ''' </summary>
    Friend WithEvents picNormal As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents picGroup As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl21 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl20 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_BROK_ADD As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_BROKER As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_PHONE As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl23 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_TRANP As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_GROUP As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl24 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_PAN As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_CST As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_BALANCE As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl22 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CHK_SRC_CONTAIN As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LBL_SRC_FILTER As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RB_FILTER As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LBL_ACGRP As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAcGroups As DevExpress.XtraEditors.ComboBoxEdit

    ''' <summary>
    ''' The private fields below belong to each form instance, not to the class, so two open listers
    ''' keep separate connections, tables and identifiers.
    ''' </summary>
    Private _Services As Services.Fetch
    Private _dTble As DataTable
    Private _CONN As MySqlConnection
    Private _AccountTypes As GARRETRA.Common.Enumerations.ACCOUNTTYPES
    Private _skipacid As Integer
    Private _Validator As verify
    Private _comndataserver As DataSaver
    Private _COMNFUNC As comfunc
    Private _COMPANYID As Integer
    Private _CustomerID As Integer
    Private _CNFGREADER As ConfigReader
    Private _ACGRPNAME As String
    Private flxLCol As flxLCols

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container can be Nothing if no designer components were created, so the check avoids
        ' a null reference, and it is only disposed on an explicit Dispose, not during
        ' finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, even when there is no container, so the form's own window and
        ' child controls are still released.
        MyBase.Dispose(disposing)
    End Sub

End Class
