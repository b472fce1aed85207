''' <summary>
''' A combo item holding a company's name with its TrnasID (ItemDataID) and an optional description.
''' ToString returns the name, so the combo shows the name while the id travels with the item.
''' </summary>
Friend Class ItemData1

    Private sName As String = ""
    Private iID As Integer = 0
    Private sDesc As String = ""

    Public Sub New(ByVal Name As String, ByVal ID As Integer, Optional ByVal Description As String = "")
        sName = Name
        iID = ID
        sDesc = Description
    End Sub

    Public ReadOnly Property ItemDataID() As Integer
        Get
            Return iID
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return sName
    End Function

End Class
