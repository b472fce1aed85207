Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the part's resources (My Project\Resources.resx): the progress
    ''' picture of the account master's GSTIN lookup and the WhatsApp icon. The images are not in
    ''' the checkout, so each is Nothing while the resource file holds no such image.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GARRETRA.Masters.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>Progress picture shown while a GSTIN is looked up.</summary>
        Friend ReadOnly Property Progress_1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Progress_1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>WhatsApp icon beside the WhatsApp number.</summary>
        Friend ReadOnly Property Whatsapp_icon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Whatsapp_icon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
