''' <summary>
''' The account-only mill purchase window (Transactions > Purchase, entry type 2). It is the sale
''' return entry of this part under purchase names: msretrnform, made from this window (its
''' designer's caption and its save notice still say mpform and "Purchase Voucher"), already
''' books the party on the credit side and the menu's purchase account on the debit side, keeps
''' the bill in billmaster/btrans under the menu type and reloads a voucher. Only the window's
''' names differ.
''' </summary>
Public Class mpform
    Inherits msretrnform

    Public Sub New(ByVal databaseName As String, ByVal coid As Integer, ByVal acyear As String, ByVal userid As Integer, ByVal eptid As Integer)
        MyBase.New(databaseName, coid, acyear, userid, eptid)
        Me.Name = "mpform"
        gp_account.Text = "Purchase Account"
        gp_entry.Text = "Purchase Bill Entries"
    End Sub

    Public Shadows Sub ShowMeNow(ByVal parent As System.Windows.Forms.Form, ByVal menutype As Integer, ByVal menuname As String, ByVal menuacname As String, ByVal menuacid As Integer, Optional ByVal pvhno As Integer = 0)
        MyBase.ShowMeNow(parent, menutype, menuname, menuacname, menuacid, pvhno)
        ' A form that failed to load its template or voucher is already disposed.
        If Not IsDisposed Then Me.Text = If(pvhno = 0, "New", "Edit") & " Purchase [Accounts Only] of " & menuname
    End Sub

End Class
