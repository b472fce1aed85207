''' <summary>The comfunc members that the retail sales form (099) calls.</summary>
Partial Public Class comfunc

    ''' <summary>Sounds the alert that draws the cashier's eye to a warning, e.g. an item out of stock.</summary>
    Public Sub PlaySound()
        System.Media.SystemSounds.Exclamation.Play()
    End Sub

End Class
