''' <summary>
''' Salesman master, Masters > Others > Sales Man: code and name of the salesmen in salesman that
''' the item lines carry in btrans.smancode. A salesman that an item line names is not deleted.
''' </summary>
Public Class frmsSalesMan
    Inherits NameListMaster

    Public Sub New(ByVal databasename As String)
        MyBase.New("salesman", "sname", "scode", "select count(*) from btrans where (smancode=@p0);")
        Connect(databasename)
    End Sub

    Public Sub XShow(ByVal parant As Form)
        ShowChild(parant, "Sales Man")
    End Sub
End Class
