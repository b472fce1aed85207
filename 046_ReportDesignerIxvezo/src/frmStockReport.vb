' Designer-generated half of the stock report form: it owns the component container, disposes it
' along with the form, and declares private fields typed for a MySQL connection, a fetch service
' and two strings.
Imports RaldaDor.CoreFramework
Imports MySql.Data.MySqlClient
Imports MIVOTOR
Imports SAT.Shared.ClsReportDesigner
Imports SAT.Shared.ClsReportDesigner.ClsReportDesigner
Imports SAT.Shared
Imports SAT.ExStructures
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing
Imports C1.C1Excel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmStockReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on explicit disposal, not from the finalizer, and only
            ' when the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Kept in Finally so the base form is still disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region " Variables "
    Private Services As RaldaDor.Services.Fetch
    Private conn As MySqlConnection
    Private coDecimalFormat As String
    Private dtname As String
#End Region

#Region " Class variables "


#End Region

End Class
