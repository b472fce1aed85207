''' <summary>
''' A combo item pairing a name with its TrnasID. ToString returns the name, so the combo shows the
''' name while ID travels with the item (cartonForm reads ID into the denier combo's Tag).
''' </summary>
Friend Class ItemData2

    Private ReadOnly s2Name As String
    Private ReadOnly i2ID As Integer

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
