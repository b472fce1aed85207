Namespace My.Resources

    ''' <summary>
    ''' The part's resources: the two pictures of the server settings and sign-in dialogs. The
    ''' images did not ship with the part; a picture that is not embedded reads as Nothing, and the
    ''' dialog then shows an empty picture box.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GARRETRA.Core.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Private Function GetBitmap(ByVal name As String) As System.Drawing.Bitmap
            Try
                Return CType(ResourceManager.GetObject(name), System.Drawing.Bitmap)
            Catch ex As Global.System.Resources.MissingManifestResourceException
                Return Nothing
            End Try
        End Function

        Friend ReadOnly Property Icons() As System.Drawing.Bitmap
            Get
                Return GetBitmap("Icons")
            End Get
        End Property

        Friend ReadOnly Property Lock_icon() As System.Drawing.Bitmap
            Get
                Return GetBitmap("Lock-icon")
            End Get
        End Property

    End Module

End Namespace
