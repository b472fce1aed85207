' Declares the state of a Windows Forms window that works with a MySQL connection, a fetch
' service, an expression evaluator and a validator, alongside context such as company, user and
' year identifiers and posting flags. Disposal releases the designer component container first and
' then the base form.
Imports System.Drawing
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators

Imports ExpressionEv
Imports RaldaDor
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class msretrnform
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose its own resources even if disposing the
        ' components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim COMPANY_ID As Integer
    Dim USER_ID As Integer
    Dim AC_YEAR As String
    Dim EPT_ID As Integer
    Dim MENU_TYPE As Integer

    Dim SINGLE_ACCOUNT_POSTING As Boolean
    Dim ROUNDOFF_NET_AMT As Boolean

    Dim SCREENWIDTH As Integer
    Dim BCKCOLOR As Color


    Dim CASH_SALE As Boolean

    Dim DTBLE_BTRANS_SCHEMA As DataTable

    Dim Services As RaldaDor.Services.Fetch
    Dim CONN As MySqlConnection
    Dim LOADED_FRM_LEDGER As Boolean





    Dim EvaluatEv As ComputeExpressions
    Dim validator As verify


End Class
