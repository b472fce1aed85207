''' <summary>
''' A combo item carrying a company's name and its TrnasID. ToString returns the name, so the combo
''' shows the name while the ID travels with the item.
''' </summary>
Public Class ItemData3

    Private s3Name As String = ""
    Private i3ID As Integer = 0

    Sub New(ByVal Name As String, ByVal ID As Integer)
        s3Name = Name
        i3ID = ID
    End Sub

    Public ReadOnly Property ID() As Integer
        Get
            Return i3ID
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return s3Name
    End Function

End Class
