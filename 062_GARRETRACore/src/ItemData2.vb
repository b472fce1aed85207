''' <summary>
''' A combo item pairing an entry pad's name, which the combo shows, with its TrnasID, which Text
''' gives: the agency configuration keeps Text in CMB_EPT.Tag and saves Val of it as the pad.
''' </summary>
Friend Class ItemData2

    Private s2Name As String = ""
    Private i2ID As Integer = 0

    Sub New(ByVal Name As String, ByVal ID As Integer)
        s2Name = Name
        i2ID = ID
    End Sub

    Public ReadOnly Property Text() As String
        Get
            Return i2ID.ToString
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return s2Name
    End Function

End Class
