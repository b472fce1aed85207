' Stand-in for Infragistics (Infragistics.Win): the shared appearance object and the style enums the
' parts set on Infragistics controls. Appearances are styling only: they are accepted and stored.
Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum GradientStyle
        [Default]
        None
        Vertical
        Horizontal
        BackwardDiagonal
        ForwardDiagonal
    End Enum

    Public Enum GradientAlignment
        [Default]
        Element
        Client
        Container
        Form
    End Enum

    Public Enum UIElementBorderStyle
        [Default]
        None
        Dotted
        Dashed
        Solid
        Inset
        Raised
        InsetSoft
        RaisedSoft
        Rounded1
        Rounded1Etched
        Rounded4
        Rounded4Thick
        TwoColor
        WindowsVista
        Etched
        Rounded
        SolidAutoErase
        RoundedSolidAlphaBlend
    End Enum

    Public Enum UIElementButtonStyle
        [Default]
        Button
        Button3D
        ThreeD
        Flat
        Borderless
        PopupBorderless
        WindowsVistaButton
        Office2007RibbonButton
        Office2010Button
        ScenicRibbonButton
    End Enum

    Public Enum EmbeddableElementDisplayStyle
        [Default]
        Standard
        Office2000
        OfficeXP
        Office2003
        VisualStudio2005
        VisualStudio
        Office2007
        ScenicRibbon
        WindowsVista
        Office2010
    End Enum

    Public Enum ToolTipImage
        [Default]
        None
        Info
        Warning
        [Error]
        Custom
    End Enum

    Public Enum ToolTipDisplayStyle
        [Default]
        Standard
        BalloonTip
        Office2007
        WindowsVista
    End Enum

    Public Enum ImageBackgroundStyle
        [Default]
        Centered
        Stretched
        Tiled
    End Enum

    Public Enum HAlign
        [Default]
        Left
        Center
        Right
    End Enum

    Public Enum VAlign
        [Default]
        Top
        Middle
        Bottom
    End Enum

    ''' <summary>Font settings of an appearance, given as strings the way the designer writes them.</summary>
    Public Class FontData
        ''' <summary>
        ''' Only the string forms are kept, and nothing turns them into a Font. Infragistics
        ''' FontData also has typed members such as Bold (a DefaultableBoolean), which this stub
        ''' lacks.
        ''' </summary>
        Public Property BoldAsString As String = ""
        Public Property StrikeoutAsString As String = ""
        Public Property Name As String = ""
        Public Property SizeInPoints As Single
    End Class

    Public Class Appearance
        Public Property BackColor As Color = Color.Empty
        Public Property BackColor2 As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property ForeColorDisabled As Color = Color.Empty
        Public Property BorderColor As Color = Color.Empty
        Public Property BorderColor2 As Color = Color.Empty
        Public Property BackGradientStyle As GradientStyle
        Public Property BackGradientAlignment As GradientAlignment
        ''' <summary>
        ''' The string forms are stored as given. Infragistics also has the typed TextHAlign and
        ''' TextVAlign (HAlign and VAlign), which this stub lacks, so text alignment never reaches
        ''' any control.
        ''' </summary>
        Public Property TextHAlignAsString As String = ""
        Public Property TextVAlignAsString As String = ""
        Public Property ForceApplyResources As String = ""
        Public Property ImageBackgroundStyle As ImageBackgroundStyle
        Public Property ImageHAlign As HAlign
        Public Property ImageVAlign As VAlign
        Public Property Image As Object
        Public ReadOnly Property FontData As New FontData()
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinTabs

    Public Enum TabCloseButtonLocation
        [Default]
        None
        Tab
        HeaderArea
    End Enum

    Public Enum TabStyle
        [Default]
        Flat
        Office2003
        VisualStudio
        VisualStudio2005
        PropertyPage
        StateButtons
    End Enum

End Namespace
