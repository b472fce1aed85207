''' <summary>
''' The account-only mill purchase return window (Transactions > Purchase Returns, entry type 2).
''' A purchase return is booked like a sale, the party debited and the menu's account credited, so
''' it is msform under purchase return names: the same bill entry, posting option, save into
''' billmaster/btrans under the menu type and reload of a voucher.
''' </summary>
Public Class mprform
    Inherits msform

    Public Sub New(ByVal databaseName As String, ByVal coid As Integer, ByVal acyear As String, ByVal userid As Integer, ByVal eptid As Integer)
        MyBase.New(databaseName, coid, acyear, userid, eptid)
        Me.Name = "mprform"
        gp_account.Text = "Purchase Return Account"
    End Sub

    Public Shadows Sub ShowMeNow(ByVal parent As System.Windows.Forms.Form, ByVal menutype As Integer, ByVal menuname As String, ByVal menuacname As String, ByVal menuacid As Integer, Optional ByVal pvhno As Integer = 0)
        MyBase.ShowMeNow(parent, menutype, menuname, menuacname, menuacid, pvhno)
        ' A form that failed to load its template or voucher is already disposed.
        If Not IsDisposed Then
            ' msform names its posting state after "Sale Bill Entries".
            gp_entry.Text = gp_entry.Text.Replace("Sale Bill Entries", "Purchase Return Entries")
            Me.Text = If(pvhno = 0, "New", "Edit") & " Purchase Return [Accounts Only] of " & menuname
        End If
    End Sub

End Class
