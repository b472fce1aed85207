Namespace My.Resources

    ''' <summary>
    ''' The part's resources: the menu-point picture of the menu properties window and the spinner
    ''' of the menu master. The images did not ship with the part; a picture that is not embedded
    ''' reads as Nothing, and the window then shows an empty picture box.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Friend ReadOnly Property menuPoint_48() As System.Drawing.Bitmap
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property spinner1() As System.Drawing.Bitmap
            Get
                Return Nothing
            End Get
        End Property

    End Module

End Namespace
