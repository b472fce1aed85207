''' <summary>
''' An entry of the haste and transporter lists of the order screens: the shown name, the
''' master's TrnasID and a description.
''' </summary>
Public Class ItemData1
    Public Property Name As String
    Public Property ItemDataID As Integer
    Public Property ItemDataDesc As String

    Public Sub New(ByVal pName As String, ByVal pID As Integer, ByVal pDesc As String)
        Name = pName : ItemDataID = pID : ItemDataDesc = pDesc
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

''' <summary>A name with its id (b): the companies, transporters and hastes lists.</summary>
Public Class ItemData2
    Public Property Name As String
    Public Property b As Integer

    Public Sub New(ByVal pName As String, ByVal pID As Integer)
        Name = pName : b = pID
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

''' <summary>
''' A menu of the voucher-making window: its name, menu type (ItemDataID), menu account id
''' (ItemDataExtra1) and name (ItemDataExtra2), and entry template id (ItemDataExtra3).
''' </summary>
Public Class ItemData5
    Public Property Name As String
    Public Property ItemDataID As Integer
    Public Property ItemDataExtra1 As Integer
    Public Property ItemDataExtra2 As String
    Public Property ItemDataExtra3 As Integer

    Public Sub New(ByVal pName As String, ByVal pID As Integer, ByVal pExtra1 As Integer, ByVal pExtra2 As String, ByVal pExtra3 As Integer)
        Name = pName : ItemDataID = pID : ItemDataExtra1 = pExtra1 : ItemDataExtra2 = pExtra2 : ItemDataExtra3 = pExtra3
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
