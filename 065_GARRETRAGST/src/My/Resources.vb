Namespace My.Resources

    ''' <summary>
    ''' The part's resources: the animated progress picture that the e-invoice and e-way forms show
    ''' while they talk to the portal. The image did not ship with the part; a picture that is not
    ''' embedded reads as Nothing, and the forms then show an empty picture box.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Friend ReadOnly Property Progress_1() As System.Drawing.Bitmap
            Get
                Return Nothing
            End Get
        End Property

    End Module

End Namespace
