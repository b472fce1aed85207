Partial Public Class PartyGroup

    ''' <summary>
    ''' The focused button shows its caption in bold red; Leave puts it back to regular black.
    ''' The button keeps the font it is given (under Mono it paints with it), so it is not disposed.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        Dim NewFont As New Font("tahoma", 8, FontStyle.Bold)
        Try
            btn.ForeColor = Color.Red
            btn.Font = NewFont
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        End Try
    End Sub

    Private Sub ChangeBtnColorOnLeave(ByVal btn As Button)
        Dim NewFont As New Font("tahoma", 8, FontStyle.Regular)
        Try
            btn.ForeColor = Color.Black
            btn.Font = NewFont
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        End Try
    End Sub

End Class
