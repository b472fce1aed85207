' Stand-in for Infragistics (Infragistics.Win.Misc): group box, label, panel and button, written on
' System.Windows.Forms. Appearance, view and border styles are accepted and stored.
Imports System.ComponentModel

Namespace Infragistics.Win.Misc

    Public Enum GroupBoxViewStyle
        [Default]
        Standard
        XP
        Office2003
        Office2007
        VisualStudio2005
        Office2007Ribbon
        Office2010
        Lunarized
    End Enum

    Public Enum GroupBoxCaptionAlignment
        [Default]
        Near
        Center
        Far
        Justify
        Left
    End Enum

    Public Enum GroupBoxBorderStyle
        [Default]
        None
        Rectangular
        RectangularSolid
        RectangleRounded
        RoundedSolid
        RoundedSharp
        RoundedRaised
        RoundedSoftBorders
        RoundedSolidAlphaBlend
        CornerMask
        HeaderLeftAligned
        LineInBorder
        UseWindowsStyle
    End Enum

    Public Enum GroupBoxHeaderPosition
        [Default]
        TopOnBorder
        TopInsideBorder
        TopOutsideBorder
        BottomLeft
        RightOutsideBorder
    End Enum

    Public Class UltraGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        ''' <summary>
        ''' These view, caption, border, header and appearance settings are only stored here and
        ''' change nothing on screen, whereas Infragistics draws the group box with them.
        ''' </summary>
        Public Property ViewStyle As GroupBoxViewStyle
        Public Property CaptionAlignment As GroupBoxCaptionAlignment
        Public Shadows Property BorderStyle As GroupBoxBorderStyle
        Public Property HeaderBorderStyle As UIElementBorderStyle
        Public Property HeaderPosition As GroupBoxHeaderPosition
        Public Property Appearance As Appearance
        Public Property HeaderAppearance As Appearance
        Public Property ContentAreaAppearance As Appearance
        ''' <summary>With UseMnemonic off an ampersand in the caption is shown as written.</summary>
        Public Property UseMnemonic As Boolean = True

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraLabel
        Inherits Label

        Public Property Appearance As Appearance
        Public Property BorderStyleOuter As UIElementBorderStyle
    End Class

    Public Class UltraButton
        Inherits Button

        Public Property Appearance As Appearance
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property UseHotTracking As DefaultableBoolean
    End Class

    ''' <summary>The inner area of an UltraPanel that holds the panel's child controls.</summary>
    Public Class UltraPanelClientArea
        Inherits Panel
    End Class

    Public Class UltraPanel
        Inherits Panel

        Private ReadOnly mClientArea As New UltraPanelClientArea()

        Public Sub New()
            mClientArea.Dock = DockStyle.Fill
            Controls.Add(mClientArea)
        End Sub

        Public ReadOnly Property ClientArea As UltraPanelClientArea
            Get
                Return mClientArea
            End Get
        End Property

        Public Property Appearance As Appearance
        ''' <summary>
        ''' This hides Panel's own BorderStyle; the value is kept but no border is drawn, unlike
        ''' Infragistics, where it sets the panel's border.
        ''' </summary>
        Public Shadows Property BorderStyle As UIElementBorderStyle
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinProgressBar

    ''' <summary>A progress bar; Value runs from Minimum to Maximum like the Windows one.</summary>
    Public Class UltraProgressBar
        Inherits ProgressBar

        Public Property Appearance As Appearance
    End Class

End Namespace
