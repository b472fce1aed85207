Namespace My.Resources

    ''' <summary>
    ''' The part's resources: the expand and collapse marks of the ledger's summary rows. The
    ''' pictures did not ship with the part, so they are drawn here: a boxed plus and a boxed
    ''' minus.
    ''' </summary>
    Friend Module Resources

        Private _expand As System.Drawing.Bitmap
        Private _collapse As System.Drawing.Bitmap

        Friend ReadOnly Property expand As System.Drawing.Bitmap
            Get
                If _expand Is Nothing Then _expand = DrawMark(True)
                Return _expand
            End Get
        End Property

        Friend ReadOnly Property collapse As System.Drawing.Bitmap
            Get
                If _collapse Is Nothing Then _collapse = DrawMark(False)
                Return _collapse
            End Get
        End Property

        Private Function DrawMark(ByVal plus As Boolean) As System.Drawing.Bitmap
            Dim bmp As New System.Drawing.Bitmap(11, 11)
            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                g.Clear(System.Drawing.Color.White)
                g.DrawRectangle(System.Drawing.Pens.Gray, 0, 0, 10, 10)
                g.DrawLine(System.Drawing.Pens.Black, 2, 5, 8, 5)
                If plus Then g.DrawLine(System.Drawing.Pens.Black, 5, 2, 5, 8)
            End Using
            Return bmp
        End Function

    End Module

End Namespace
