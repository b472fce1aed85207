Namespace My.Resources

    ''' <summary>
    ''' The part's resources: the account balance picture of the messaging window. The image did not
    ''' ship with the part; a picture that is not embedded reads as Nothing, and the element then
    ''' shows no picture.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GARRETRA.Messaging.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property e_acbal() As System.Drawing.Bitmap
            Get
                Try
                    Return CType(ResourceManager.GetObject("e_acbal"), System.Drawing.Bitmap)
                Catch ex As Global.System.Resources.MissingManifestResourceException
                    Return Nothing
                End Try
            End Get
        End Property

    End Module

End Namespace
