Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the part's resources (My Project\Resources.resx): the student
    ''' master's default boy and girl pictures. The images are not in the checkout, so each is
    ''' Nothing while the resource file holds no such image.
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

        ''' <summary>Default picture of a boy student.</summary>
        Friend ReadOnly Property boy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("boy", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Default picture of a girl student.</summary>
        Friend ReadOnly Property girl() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("girl", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
