' Declares part of a DevExpress XtraForm that holds two C1FlexGrid grids, DevExpress labels, check
' boxes, combo boxes, a text box and picture boxes, plus private fields for a data fetch service,
' a DataTable, a MySQL connection and helper objects. Dispose releases the form's component
' container first and then hands off to the base form.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common

Imports GARRETRA.Validators
Imports GARRETRA.Core

Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraLister
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose call (disposing True) releases the container, so managed
        ' components are left alone during finalization; the Nothing check covers forms where no
        ' container was ever created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on every path, so the base form always releases its own resources even when the
        ' container step was skipped.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in the class attach to these grids and editors through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents flxLedger As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flxTotal As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblLedgerMsg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CHK_COMN_LEDGER As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbPartyGrp As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents ImgList As System.Windows.Forms.ImageList
    Friend WithEvents picNormal As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents picGroup As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_PHONE As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_BROK_PERC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBLBROKERA As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_FIELDS As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CHK_ALL_AC As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LBL_GSTIN As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_PERSON As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAcGroup As DevExpress.XtraEditors.LabelControl

#Region "DATA DISPNAY RELATED CONTENT"
    Private _Services As RaldaDor.Services.Fetch
    Private _dTble As DataTable

    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _AccountTypes As GARRETRA.Common.Enumerations.ACCOUNTTYPES

    ''' <summary>
    ''' These Integer and Boolean fields start at 0 and False until code in the class assigns them.
    ''' </summary>
    Private _selacid As Integer
    Private _Validator As GARRETRA.Validators.verify
    Private _comndataserver As DataSaver
    Private _COMNFUNC As comfunc
    Private _COMPANYID As Integer
    Private _CustomerID As Integer
    Private _CustomerGroupWise As Boolean
    Private _CNFGREADER As ConfigReader
    Private flxLCol As flxLCols
    Private _ShowGSTUpdate As Boolean

#End Region


End Class
