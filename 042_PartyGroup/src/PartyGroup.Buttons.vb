Partial Public Class PartyGroup

    ''' <summary>
    ''' The focused button shows its caption in bold red; Leave puts it back to regular black.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        Dim NewFont As New Font("tahoma", 8, FontStyle.Bold)
        Try
            btn.ForeColor = Color.Red
            btn.Font = NewFont
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        Finally
            NewFont.Dispose()
        End Try
    End Sub

    Private Sub ChangeBtnColorOnLeave(ByVal btn As Button)
        Dim NewFont As New Font("tahoma", 8, FontStyle.Regular)
        Try
            btn.ForeColor = Color.Black
            btn.Font = NewFont
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        Finally
            NewFont.Dispose()
        End Try
    End Sub

End Class
