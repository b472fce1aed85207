''' <summary>
''' A combo item carrying a company's name and its ID. ToString returns the name, so the combo
''' shows the name while the ID travels with the item.
''' </summary>
Public Class ItemData2

    Private s2Name As String = ""
    Private i2ID As Integer = 0

    Sub New(ByVal Name As String, ByVal ID As Integer)
        s2Name = Name
        i2ID = ID
    End Sub

    Public ReadOnly Property itemId() As Integer
        Get
            Return i2ID
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return s2Name
    End Function

End Class
