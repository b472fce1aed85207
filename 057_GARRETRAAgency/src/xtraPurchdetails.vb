' Designer-side half of a DevExpress form: it disposes the designer's components, declares the
' grid, check box, text boxes, combo box, print button and layout items the form hosts, and holds
' the private state the rest of the class shares, such as the MySQL connection, company and user
' ids, decimal format, add/less table and net amount totals.
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports sysmanage
Imports ExpressionEv
Imports GARRETRA.Agency.Lister
Imports System.ComponentModel
Imports GARRETRA.Messaging
Imports GARRETRA.Core.Config

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraPurchdetails
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when called through Dispose, not from the finalizer, and
        ' only if the designer created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's own controls and handle are still
        ' released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets other parts of this partial class bind handlers to these controls with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents FLXADDLESS As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CHK_MOVE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_DHARA As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_SDAYS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMBTerms As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents BTN_PRINT As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BROKER As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem

    Private _Services As Fetch
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' One As clause applies to every name before it, so all three fields here are Integer.
    ''' </summary>
    Private _COMPANYID, _USERID, _MENUTYPE As Integer
    Private _ACYEAR As String
    Private _Validator As GARRETRA.Validators.verify
    Private _EPTID As Integer
    Private _COMNFUNC As comfunc
    Private _BCKCOLOR As Color
    ''' <summary>
    ''' Dim at class level declares a Private field, so these are as hidden as the Private ones
    ''' above.
    ''' </summary>
    Dim flxALCols As AddLessCols
    Dim COMPANY_DESIMALS_FORMAT As String
    ''' <summary>
    ''' Both names take the Double type from the shared As clause.
    ''' </summary>
    Dim NET_AMOUNT, ACTUAL_NET_AMOUNT As Double
    Dim EvaluatEv As ComputeExpressions
    Dim ROUNDOFF_NET_AMT As Boolean
    Dim _EDITMODE As Boolean
    Dim DTBLE_ADDLESS As DataTable
    Dim GENERATEDBILL As String
    Dim _DSERIAL As String
    Dim REPEAT_PARTY_ACCOUNT As Boolean
    Dim _COMN_SAVER As DataSaver
    Private _CONFIG As GARRETRA.Core.ConfigReader
    Dim _TOTDAYS As Integer

    Private _Messaging As ManageMessages
    Dim AUTO_ADD_LESS As Boolean

End Class
