''' <summary>
''' A combo item pairing a name (report type or menu) with its id (Code); the combo shows the
''' name. Each part keeps its own copy of this small class.
''' </summary>
Friend Class ItemData2

    Private s2Name As String = ""
    Private i2Code As Integer = 0

    Sub New(ByVal Name As String, ByVal Code As Integer)
        s2Name = Name
        i2Code = Code
    End Sub

    Public ReadOnly Property Code() As Integer
        Get
            Return i2Code
        End Get
    End Property

    ''' <summary>The id again, under the name frmPrintCall reads it by.</summary>
    Public ReadOnly Property N() As Integer
        Get
            Return i2Code
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return s2Name
    End Function

End Class
