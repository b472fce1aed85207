''' <summary>
''' A combo item pairing a name with its TrnasID. ToString returns the name, so the combo shows the
''' name while Value travels with the item (frmsize reads Value into the group combo's Tag).
''' </summary>
Friend Class ItemData2

    Private s2Name As String = ""
    Private i2Value As Integer = 0

    Sub New(ByVal Name As String, ByVal ID As Integer)
        s2Name = Name
        i2Value = ID
    End Sub

    Public ReadOnly Property Value() As Integer
        Get
            Return i2Value
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return s2Name
    End Function

End Class
