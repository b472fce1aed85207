''' <summary>
''' A combo item pairing a name with its TrnasID. ToString returns the name, so the combo shows the
''' name while the id travels with the item as b (the transport combo puts b into its Tag).
''' </summary>
Friend Class ItemData2

    Private s2Name As String = ""
    Private i2ID As Integer = 0

    Sub New(ByVal Name As String, ByVal ID As Integer)
        s2Name = Name
        i2ID = ID
    End Sub

    Public ReadOnly Property b() As Integer
        Get
            Return i2ID
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return s2Name
    End Function

End Class
