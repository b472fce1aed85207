Namespace My.Resources

    ''' <summary>
    ''' The part's resources: the loading picture of the order screens' progress panel. The image
    ''' did not ship with the part; a picture that is not embedded reads as Nothing, and the
    ''' progress panel then shows none.
    ''' </summary>
    Friend Class Resources
        Friend Shared ReadOnly i_animated_loading_32_2 As System.Drawing.Bitmap = Nothing
    End Class

End Namespace
