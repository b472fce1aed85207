' Declares part of a DevExpress form: it releases the designer's component container on disposal
' and holds the form's layout items, a filter combo box, a check box and private fields for a
' MySQL connection, company, year and user context.
Imports DevExpress.XtraCharts.ChartControl
Imports DevExpress.XtraCharts
Imports GARRETRA.Common.comfunc
Imports GARRETRA.Validators
Imports GARRETRA.Reports.reports
Imports System.Drawing.Printing
Imports DevExpress

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraGST3B
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose (disposing True), not during
        ' finalization; the base class is disposed in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleLabelItem2 As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents CMB_FILTER As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_SHOW_RATE As DevExpress.XtraEditors.CheckEdit

    ''' <summary>
    ''' Until assigned, these fields keep their defaults: Nothing for objects and strings, 0 for the
    ''' integers, False for _JVGenerated.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _Companyid As Integer
    Private _ComFunc As GARRETRA.Common.comfunc
    Private _CtrlBinding As GARRETRA.Common.ControlBindings
    Private _AcYear As String
    Private _UserID As Integer
    Private _Verify As GARRETRA.Validators.verify
    Private _JVGenerated As Boolean
    ''' <summary>
    ''' Dim at class level makes these fields Private, like the ones above.
    ''' </summary>
    Dim _flxBal As flxBal
    Dim _flx3B As flx3B

End Class
