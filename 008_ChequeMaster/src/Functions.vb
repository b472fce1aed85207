''' <summary>
''' Moves focus as Tab does: Enter and Down send Tab, Up sends Shift+Tab, and other keys do nothing.
''' </summary>
Module Functions

    Sub KeyPressing(ByVal PressedKey As System.Windows.Forms.Keys)
        Try
            Select Case PressedKey
                Case Keys.Return, Keys.Down
                    SendKeys.Send("{TAB}")
                Case Keys.Up
                    ' In SendKeys, "+" holds Shift down for the following key.
                    SendKeys.Send("+{TAB}")
            End Select
        Catch ex As Exception
        End Try
    End Sub

End Module
