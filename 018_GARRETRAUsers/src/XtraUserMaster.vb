' Designer-side part of a DevExpress form class: its Dispose releases the designer's component
' container before the base form, and it declares layout spacer items plus private state such as a
' MySQL connection, a user-management object, the current user's id and image path strings.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class XtraUserMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit dispose, not during finalization, and
        ' only if the designer created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs last, so the base form is torn down after the components it owns.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem6 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem8 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem9 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem10 As DevExpress.XtraLayout.EmptySpaceItem

    Private services As RaldaDor.Services.Fetch
    Private usermanage As UserManagement
    Private mysqlConn As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Holds 0 until it is assigned.
    ''' </summary>
    Private current_user_id As Integer
    Private menu_strip As System.Windows.Forms.MenuStrip
    Private user_img_path As String
    Private user_img_path_default As String
    Private sascore As GARRETRA.Core.Users
    Private image_file As String
End Class
