''' <summary>
''' A combo item pairing an entry pad's name (Text) with its TrnasID (Value); the combo shows the
''' name.
''' </summary>
Friend Class ItemData2

    Private s2Text As String = ""
    Private i2Value As Integer = 0

    Sub New(ByVal Text As String, ByVal Value As Integer)
        s2Text = Text
        i2Value = Value
    End Sub

    Public ReadOnly Property Text() As String
        Get
            Return s2Text
        End Get
    End Property

    Public ReadOnly Property Value() As Integer
        Get
            Return i2Value
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return s2Text
    End Function

End Class
