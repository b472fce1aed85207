Namespace My.Resources

    ''' <summary>
    ''' The part's resources: the loading picture of the progress panel. The image did not ship with
    ''' the part; a picture that is not embedded reads as Nothing, and the panel then shows an empty
    ''' picture box.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("PartyGroup.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property i_animated_loading_32_2() As System.Drawing.Bitmap
            Get
                Try
                    Return CType(ResourceManager.GetObject("i-animated-loading-32-2"), System.Drawing.Bitmap)
                Catch ex As Global.System.Resources.MissingManifestResourceException
                    Return Nothing
                End Try
            End Get
        End Property

    End Module

End Namespace
