''' <summary>
''' The account-only mill payment window (Transactions > Payments, entry type 2): the mill receipt
''' window on the other side, the party debited and the menu's cash or bank account credited.
''' </summary>
Public Class mpayform
    Inherits mrecform

    Public Sub New(ByVal databaseName As String, ByVal coid As Integer, ByVal acyear As String, ByVal userid As Integer)
        MyBase.New(databaseName, coid, acyear, userid, True)
        Me.Name = "mpayform"
    End Sub

End Class
