' Designer-generated half of a Windows Forms form: it releases the designer's component container
' on dispose and declares the form's controls (three radio buttons, a group box and five day text
' boxes), plus private fields for a MySQL connection and data adapter.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports xl2 = Microsoft.Office.Interop.Excel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAgeningRpt180Days
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base Dispose runs even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose, and only if a container was
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls' events.
    ''' </summary>
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rbGreaterZero As RadioButton
    Friend WithEvents rdSmallerZero As RadioButton
    Friend WithEvents rbAll As RadioButton
    Friend WithEvents TXT_DAY1 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TXT_DAY3 As TextBox
    Friend WithEvents TXT_DAY2 As TextBox
    Friend WithEvents TXT_DAY5 As TextBox
    Friend WithEvents TXT_DAY4 As TextBox

    ''' <summary>
    ''' These fields start as Nothing until assigned.
    ''' </summary>
    Private MySqlDataAdapter As MySql.Data.MySqlClient.MySqlDataAdapter
    Private Conn As MySql.Data.MySqlClient.MySqlConnection
    Private Services As RaldaDor.Services.Fetch
    Dim iCompanyid As Integer
    Private _GolbalDate As String
    Dim validate As GARRETRA.Validators.verify

End Class
