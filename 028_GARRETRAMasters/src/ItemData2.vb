''' <summary>
''' A colour in the colour combo: its text and its TrnasID. ToString returns the text, so the combo
''' shows the colour while the ID travels with the item.
''' </summary>
Public Class ItemData2

    Private s2Name As String = ""
    Private i2ID As Integer = 0

    Sub New(ByVal Name As String, ByVal ID As Integer)
        s2Name = Name
        i2ID = ID
    End Sub

    Public ReadOnly Property ID() As Integer
        Get
            Return i2ID
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return s2Name
    End Function

End Class
