' Declares part of a Windows form: the input controls and labels, held in WithEvents fields so
' Handles clauses can bind to their events; four private state fields; and a Dispose override that
' releases the designer's component container before the base form disposes itself.
Imports GARRETRA.Common
Imports GARRETRA.Options
Imports MySql.Data.MySqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class itemproduct
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call with a created container; a
        ' finalizer-driven call (disposing False) skips this.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on every path, even when components is Nothing, so the base Form still disposes its
        ' handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These numeric editors come from the C1Input library, unlike the plain TextBox fields below.
    ''' </summary>
    Friend WithEvents R_02 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label11 As Label
    Friend WithEvents R_01 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents TXT_SIZE As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label22 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents TXT_WIDTH As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label20 As Label
    Friend WithEvents TXT_LENGTH As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label23 As Label
    Friend WithEvents TXT_FOLD As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents TXT_MTR_DETLS As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents TXT_BRAND As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents CMB_COLOUR As ComboBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents BTN_BROWSE As Button
    Friend WithEvents TXT_GSTPERC As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label30 As Label

    ''' <summary>
    ''' These Private fields are not WithEvents, so no Handles clause can bind to them.
    ''' </summary>
    Private _appopt As GetOption
    Private ItemCode As Integer
    Private dset_Items As System.Data.DataSet
    Private dsItemGp As System.Data.DataSet
End Class
