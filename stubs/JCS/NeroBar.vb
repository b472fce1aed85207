' Stand-in for JCS.Components.NeroBar (JCS NeroBar progress bar control).
Namespace JCS.Components

    ''' <summary>
    ''' A progress bar that paints its own bar and, when PercentageShow is set, the percentage of
    ''' Value between Minimum and Maximum.
    ''' </summary>
    Public Class NeroBar
        Inherits UserControl

        Public Enum NeroBarGlowModes
            None = 0
            Full = 1
            Edges = 2
            Wide = 3
        End Enum

        Public Enum NeroBarPercentageCalculationModes
            None = 0
            Start = 1
            Middle = 2
            [End] = 3
            SizeAlignmentProgress = 4
        End Enum

        Private mValue As Integer = 0
        Private mMinimum As Integer = 0
        Private mMaximum As Integer = 100
        Private mGlowMode As NeroBarGlowModes = NeroBarGlowModes.None
        Private mPercentageShow As Boolean = False
        Private mPercentageBasedOn As NeroBarPercentageCalculationModes = NeroBarPercentageCalculationModes.End
        Private mTextAlign As ContentAlignment = ContentAlignment.MiddleCenter

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        ''' <summary>The value is kept inside Minimum..Maximum.</summary>
        Public Property Value() As Integer
            Get
                Return mValue
            End Get
            Set(ByVal value As Integer)
                mValue = Math.Max(mMinimum, Math.Min(mMaximum, value))
                Invalidate()
            End Set
        End Property

        Public Property Minimum() As Integer
            Get
                Return mMinimum
            End Get
            Set(ByVal value As Integer)
                mMinimum = value
                Invalidate()
            End Set
        End Property

        Public Property Maximum() As Integer
            Get
                Return mMaximum
            End Get
            Set(ByVal value As Integer)
                mMaximum = value
                Invalidate()
            End Set
        End Property

        Public Property GlowMode() As NeroBarGlowModes
            Get
                Return mGlowMode
            End Get
            Set(ByVal value As NeroBarGlowModes)
                mGlowMode = value
                Invalidate()
            End Set
        End Property

        Public Property PercentageShow() As Boolean
            Get
                Return mPercentageShow
            End Get
            Set(ByVal value As Boolean)
                mPercentageShow = value
                Invalidate()
            End Set
        End Property

        Public Property PercentageBasedOn() As NeroBarPercentageCalculationModes
            Get
                Return mPercentageBasedOn
            End Get
            Set(ByVal value As NeroBarPercentageCalculationModes)
                mPercentageBasedOn = value
            End Set
        End Property

        Public Property TextAlign() As ContentAlignment
            Get
                Return mTextAlign
            End Get
            Set(ByVal value As ContentAlignment)
                mTextAlign = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Share of the range done, 0 to 100.</summary>
        Public ReadOnly Property Percentage() As Integer
            Get
                If mMaximum <= mMinimum Then Return 0
                Return CInt((mValue - mMinimum) * 100 / (mMaximum - mMinimum))
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As Rectangle = ClientRectangle
            If r.Width <= 1 OrElse r.Height <= 1 Then Exit Sub
            e.Graphics.DrawRectangle(Pens.Gray, 0, 0, r.Width - 1, r.Height - 1)
            Dim nFill As Integer = CInt((r.Width - 2) * Percentage / 100)
            If nFill > 0 Then
                e.Graphics.FillRectangle(Brushes.SteelBlue, 1, 1, nFill, r.Height - 2)
                If mGlowMode <> NeroBarGlowModes.None Then
                    e.Graphics.DrawLine(Pens.LightBlue, 1, 1, nFill, 1)
                End If
            End If
            If mPercentageShow Then
                Using sf As New StringFormat()
                    Select Case mTextAlign
                        Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                            sf.Alignment = StringAlignment.Near
                        Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                            sf.Alignment = StringAlignment.Far
                        Case Else
                            sf.Alignment = StringAlignment.Center
                    End Select
                    sf.LineAlignment = StringAlignment.Center
                    e.Graphics.DrawString(Percentage & "%", Font, Brushes.Black, New RectangleF(0, 0, r.Width, r.Height), sf)
                End Using
            End If
        End Sub
    End Class

End Namespace
