' Stand-in for DevExpress (DevExpress.LookAndFeel, DevExpress.Skins, DevExpress.UserSkins): skin settings, stored only.
Imports System.ComponentModel

Namespace DevExpress.LookAndFeel

    Public Enum LookAndFeelStyle
        Flat = 0
        UltraFlat = 1
        Style3D = 2
        Office2003 = 3
        Skin = 4
    End Enum

    ''' <summary>Skin and style choice of a control or of the application (stored; the stand-in draws plain WinForms).</summary>
    Public Class UserLookAndFeel
        Public Shared ReadOnly Property [Default] As New UserLookAndFeel()
        Public Property Style As LookAndFeelStyle = LookAndFeelStyle.Skin
        Public Property UseDefaultLookAndFeel As Boolean = True
        Public Property UseWindowsXPTheme As Boolean
        Public Property SkinName As String = "DevExpress Style"
        Public Property SkinMaskColor As Drawing.Color
        Public Property SkinMaskColor2 As Drawing.Color
        Public Event StyleChanged As EventHandler
        Public ReadOnly Property ActiveSkinName As String
            Get
                Return If(UseDefaultLookAndFeel AndAlso Me IsNot [Default], [Default].SkinName, SkinName)
            End Get
        End Property
        Public Sub SetSkinStyle(skinName As String)
            Me.SkinName = skinName
            Style = LookAndFeelStyle.Skin
            RaiseEvent StyleChanged(Me, EventArgs.Empty)
        End Sub
        ''' <summary>
        ''' The palette name is ignored here, while DevExpress also applies that palette of a vector
        ''' skin.
        ''' </summary>
        Public Sub SetSkinStyle(skinName As String, paletteName As String)
            SetSkinStyle(skinName)
        End Sub
        Public Sub SetSkinStyle(skin As Object)
            SetSkinStyle(Convert.ToString(skin))
        End Sub
        Public Sub SetFlatStyle()
            Style = LookAndFeelStyle.Flat
        End Sub
        Public Sub SetUltraFlatStyle()
            Style = LookAndFeelStyle.UltraFlat
        End Sub
        Public Sub SetStyle3D()
            Style = LookAndFeelStyle.Style3D
        End Sub
        Public Sub SetDefaultStyle()
            UseDefaultLookAndFeel = True
        End Sub
        Public Sub Assign(source As UserLookAndFeel)
            If source Is Nothing Then Return
            Style = source.Style : SkinName = source.SkinName : UseDefaultLookAndFeel = source.UseDefaultLookAndFeel
        End Sub
    End Class

    ''' <summary>Component that carries the application look and feel.</summary>
    Public Class DefaultLookAndFeel
        Inherits Component
        Public ReadOnly Property LookAndFeel As UserLookAndFeel
            Get
                Return UserLookAndFeel.Default
            End Get
        End Property
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
    End Class

End Namespace

Namespace DevExpress.Skins
    Public NotInheritable Class SkinManager
        Private Shared _formSkins As Boolean
        Public Shared Sub EnableFormSkins()
            _formSkins = True
        End Sub
        Public Shared Sub EnableMdiFormSkins()
            _formSkins = True
        End Sub
        Public Shared Sub DisableFormSkins()
            _formSkins = False
        End Sub
        Public Shared ReadOnly Property AllowFormSkins As Boolean
            Get
                Return _formSkins
            End Get
        End Property
        Public Shared ReadOnly Property [Default] As New SkinManager()
        ''' <summary>
        ''' This stub has an empty body, so no skins are registered; DevExpress registers the skins
        ''' held in the given assembly.
        ''' </summary>
        Public Shared Sub RegisterAssembly(asm As Reflection.Assembly)
        End Sub
    End Class
End Namespace

Namespace DevExpress.UserSkins
    Public NotInheritable Class BonusSkins
        ''' <summary>
        ''' Registers nothing here, unlike DevExpress, which makes the bonus skins available by
        ''' name.
        ''' </summary>
        Public Shared Sub Register()
        End Sub
    End Class
End Namespace
