Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the program's resources (My Project\Resources.resx).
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CaldaTix.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        ''' <summary>
        ''' Background of the splash window; Nothing while the resource file holds no such image.
        ''' </summary>
        Friend ReadOnly Property GARRETRA_Splash() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GARRETRA_Splash", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        ''' <summary>
        ''' The program's icon (sign-in page and ribbon window); Nothing while the resource file holds no such image.
        ''' </summary>
        Friend ReadOnly Property Icons() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Icons", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        ''' The sign-in page's picture of a user without one of their own; Nothing while the resource file holds no such image.
        ''' </summary>
        Friend ReadOnly Property person_icon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("person_icon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
