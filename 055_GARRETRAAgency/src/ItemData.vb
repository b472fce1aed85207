''' <summary>
''' A company entry of the agency forms' company combos (New ItemData1(name, TrnasID, "")): the
''' combo shows the name through ToString and the selected item gives back the id.
''' </summary>
Public Class ItemData1

    Dim sName As String = ""
    Dim iID As Integer = 0
    Dim iDesc As String = ""

    Public Sub New(ByVal Name As String, ByVal ID As Integer, Optional ByVal Description As String = "")
        sName = Name
        iID = ID
        iDesc = Description
    End Sub

    Public ReadOnly Property ItemDataID As Integer
        Get
            Return iID
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return sName
    End Function
End Class
