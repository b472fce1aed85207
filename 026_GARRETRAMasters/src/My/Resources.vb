Namespace My.Resources

    ''' <summary>
    ''' The part's resources: the loading picture of the add/less master and the priority setting.
    ''' The image did not ship with the part; a picture that is not embedded reads as Nothing, and
    ''' the window then shows an empty picture box.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Friend ReadOnly Property i_animated_loading_32_2() As System.Drawing.Bitmap
            Get
                Return Nothing
            End Get
        End Property

    End Module

End Namespace
