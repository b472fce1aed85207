Namespace My.Resources

    ''' <summary>
    ''' The part's resources: the loading picture of hndwoutform's process panel. The image did not
    ''' ship with the part; it reads as Nothing, and the panel then shows an empty picture box.
    ''' </summary>
    Friend Class Resources
        Friend Shared ReadOnly i_animated_loading_32_2 As System.Drawing.Bitmap = Nothing
    End Class

End Namespace
