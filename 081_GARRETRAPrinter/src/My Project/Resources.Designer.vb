Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the part's resources (My Project\Resources.resx): the images of the
    ''' preview control's links. Each is Nothing while the resource file holds no such image.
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
                    resourceMan = New Global.System.Resources.ResourceManager("GARRETRA.Printer.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>Image of the preview's PDF export link.</summary>
        Friend ReadOnly Property PDF() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PDF", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Image of the preview's WhatsApp link.</summary>
        Friend ReadOnly Property Whatsapp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Whatsapp", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Image of the preview's change-layout link.</summary>
        Friend ReadOnly Property ReportLayout() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ReportLayout", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Image of the preview's e-mail link.</summary>
        Friend ReadOnly Property Email() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Email", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
