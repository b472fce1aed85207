' The designer of XtraGenerateChallan inserts four 16x16 sort/grid images from the part's
' resources, which are not in the checkout: each is a blank 16x16 bitmap of its own.
Namespace My.Resources
    Friend Module Resources
        Friend ReadOnly Property sortasc_16x161 As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
        Friend ReadOnly Property sortdesc_16x162 As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
        Friend ReadOnly Property horizontalgridlinesmajorminor_16x16 As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
        Friend ReadOnly Property bar2_16x16 As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
    End Module
End Namespace
