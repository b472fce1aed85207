Namespace My.Resources

    ''' <summary>
    ''' The part's resources: the spinner of the trial balance's progress panel. The image did not
    ''' ship with the part, so it reads as Nothing and the panel shows an empty picture box.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Friend ReadOnly Property spinner1() As System.Drawing.Bitmap
            Get
                Return Nothing
            End Get
        End Property

    End Module

End Namespace
