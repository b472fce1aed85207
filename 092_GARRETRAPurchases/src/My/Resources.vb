Namespace My.Resources

    ''' <summary>
    ''' The part's resources: the menu icons and the loading picture of the purchase screens.
    ''' The images did not ship with the part; a picture that is not embedded reads as Nothing, and
    ''' the menu items and the progress panel then show none.
    ''' </summary>
    Friend Class Resources
        Friend Shared ReadOnly comment1__add__16x16 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly comment1__edit__16x161 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly delete_16x16 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly i_animated_loading_32_2 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly refresh_16x16 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly support1__edit__16x16 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly table_align_columns_16x16 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly table_align_rows_16x16 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly table_merge_cells_16x161 As System.Drawing.Bitmap = Nothing
    End Class

End Namespace
