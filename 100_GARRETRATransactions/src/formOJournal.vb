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

    Private _COMN_FNC As comfunc
    Private validator As verify
    ' The other form fields (USER_ID, AC_YEAR, EDIT_MODE, EditMode, _MNU_TYPE, _billid, ...) are
    ' declared with their starting values in formOJournal.SetupAndSave.vb.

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
