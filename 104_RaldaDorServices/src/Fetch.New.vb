''' <summary>
''' The constructor without arguments that most callers use (New RaldaDor.Services.Fetch): the
''' services of the program's common database, defaultsas, as New Fetch("defaultsas") gives them.
''' </summary>
Partial Public Class Fetch
    Public Sub New()
        Me.New("defaultsas")
    End Sub
End Class
