Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators
Imports GARRETRA.Common
Imports GARRETRA.Common.ControlBindings
Imports DevExpress.XtraCharts

''' <summary>
''' XtraStock_Report is a partial class which is used to generate the stock report
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class XtraStock_Report
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing check skips this step on the finalizer path, where other managed objects
        ' may already be gone. The Nothing check covers the case where no component was placed in
        ' the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs whether or not disposing is True, so the form's own resources are always
        ' released. Keep it last so the components are disposed before the base form.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These fields are plain Private, not WithEvents, so no Handles clause can bind to them. Any
    ''' event wiring for them must use AddHandler.
    ''' </summary>
    Private services As RaldaDor.Services.Fetch
    Private comn_func As comfunc
    Private mysql_conn As MySqlConnection
    ''' <summary>
    ''' This is a Long, so any value read into it must fit a 64-bit signed integer.
    ''' </summary>
    Private companyid As Long
    Private verify As verify
    Private ctrl_binding As ControlBindings
    Private dtble_report As DataTable

End Class
