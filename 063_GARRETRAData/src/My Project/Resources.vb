Namespace My.Resources

    ''' <summary>
    ''' The part's resources that its designers name: the program's logo (garretra) on the import
    ''' and restore windows, the option tree's pictures (data management, API, WhatsApp) and the
    ''' document manager's link and group pictures. The images did not ship with the part, so each
    ''' is a plain placeholder of the size the designers show it at (16 pixels, the logo 32), made
    ''' once and kept.
    ''' </summary>
    Friend Class Resources

        Private Shared ReadOnly _images As New Dictionary(Of String, System.Drawing.Bitmap)

        ''' <summary>A plain square of one colour, made on first use and then handed out again.</summary>
        Private Shared Function Placeholder(ByVal pName As String, ByVal pSize As Integer, ByVal pColour As System.Drawing.Color) As System.Drawing.Bitmap
            SyncLock _images
                Dim bmp As System.Drawing.Bitmap = Nothing
                If Not _images.TryGetValue(pName, bmp) Then
                    bmp = New System.Drawing.Bitmap(pSize, pSize)
                    Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                        g.Clear(pColour)
                    End Using
                    _images(pName) = bmp
                End If
                Return bmp
            End SyncLock
        End Function

        Friend Shared ReadOnly Property garretra As System.Drawing.Bitmap
            Get
                Return Placeholder("garretra", 32, System.Drawing.Color.SteelBlue)
            End Get
        End Property
        Friend Shared ReadOnly Property ManageData As System.Drawing.Bitmap
            Get
                Return Placeholder("ManageData", 16, System.Drawing.Color.SteelBlue)
            End Get
        End Property
        Friend Shared ReadOnly Property ManageAPI As System.Drawing.Bitmap
            Get
                Return Placeholder("ManageAPI", 16, System.Drawing.Color.SteelBlue)
            End Get
        End Property
        Friend Shared ReadOnly Property Whatsapp_icon As System.Drawing.Bitmap
            Get
                Return Placeholder("Whatsapp_icon", 16, System.Drawing.Color.SeaGreen)
            End Get
        End Property
        Friend Shared ReadOnly Property loadtheme_16x16 As System.Drawing.Bitmap
            Get
                Return Placeholder("loadtheme_16x16", 16, System.Drawing.Color.Gray)
            End Get
        End Property
        Friend Shared ReadOnly Property loadtheme_16x161 As System.Drawing.Bitmap
            Get
                Return Placeholder("loadtheme_16x161", 16, System.Drawing.Color.SteelBlue)
            End Get
        End Property
        Friend Shared ReadOnly Property lookup_reference_16x162 As System.Drawing.Bitmap
            Get
                Return Placeholder("lookup_reference_16x162", 16, System.Drawing.Color.SteelBlue)
            End Get
        End Property
        Friend Shared ReadOnly Property lookup_reference_16x164 As System.Drawing.Bitmap
            Get
                Return Placeholder("lookup_reference_16x164", 16, System.Drawing.Color.Gray)
            End Get
        End Property
        Friend Shared ReadOnly Property find_16x161 As System.Drawing.Bitmap
            Get
                Return Placeholder("find_16x161", 16, System.Drawing.Color.SteelBlue)
            End Get
        End Property
        Friend Shared ReadOnly Property masterfilter_16x16 As System.Drawing.Bitmap
            Get
                Return Placeholder("masterfilter_16x16", 16, System.Drawing.Color.SteelBlue)
            End Get
        End Property
    End Class

End Namespace
