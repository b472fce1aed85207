''' <summary>
''' A company entry of delRetailData's company combo: the shown name, the company's TrnasID and a
''' description. ToString gives the name.
''' </summary>
Friend Class ItemData1
    Public ReadOnly Property Name As String
    Public ReadOnly Property ItemDataID As Integer
    Public ReadOnly Property ItemDataDesc As String

    Public Sub New(ByVal pName As String, ByVal pID As Integer, ByVal pDesc As String)
        Name = pName : ItemDataID = pID : ItemDataDesc = pDesc
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

''' <summary>
''' A menu entry of xtraDelTrans's menu combo: the menu's description (a) and its menu type (b).
''' ToString gives the description.
''' </summary>
Friend Class ItemData2
    Public ReadOnly Property a As String
    Public ReadOnly Property b As Integer

    Public Sub New(ByVal pName As String, ByVal pValue As Integer)
        a = pName : b = pValue
    End Sub

    Public Overrides Function ToString() As String
        Return a
    End Function
End Class
