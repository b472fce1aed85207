' Stand-in for DevExpress (DevExpress.XtraCharts): a chart holds its series and their points (given or read
' from a data source, one series per SeriesDataMember value from the template) and draws them plainly as
' bars (side by side or stacked, optionally rotated) or pies.
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace DevExpress.XtraCharts

    Public Enum ViewType
        Bar = 0
        StackedBar = 1
        FullStackedBar = 2
        SideBySideStackedBar = 3
        Pie = 4
        Pie3D = 5
        Doughnut = 6
        Line = 7
        Spline = 8
        Area = 9
        Point = 10
    End Enum

    Public Enum ChartAnimationMode
        OnLoad = 0
        OnDataChanged = 1
        OnDataChangedOnly = 2
        OnDataRefresh = 3
    End Enum

    Public Enum NumericFormat
        General = 0
        Scientific = 1
        FixedPoint = 2
        Currency = 3
        Percent = 4
        Number = 5
    End Enum

    Public Class NumericOptions
        Public Property Format As NumericFormat
        Public Property Precision As Integer = 2
    End Class

    Public Class PointOptions
        Public Property ArgumentNumericOptions As New NumericOptions()
        Public Property ValueNumericOptions As New NumericOptions()
        Public Property Pattern As String = ""
    End Class

    Public Class SeriesLabelBase
        Implements ISupportInitialize
        Public Property LineVisibility As DefaultBoolean = DefaultBoolean.Default
        Public Property LineVisible As Boolean
        Public Property PointOptions As New PointOptions()
        Public Property TextPattern As String = ""
        Public Property Font As Font
        Public Property TextColor As Color = Color.Empty
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
    Public Class SideBySideBarSeriesLabel
        Inherits SeriesLabelBase
    End Class
    Public Class Pie3DSeriesLabel
        Inherits SeriesLabelBase
    End Class
    Public Class PieSeriesLabel
        Inherits SeriesLabelBase
    End Class

    Public Class SeriesViewBase
        Implements ISupportInitialize
        Public Property Color As Color = Color.Empty
        Friend Overridable ReadOnly Property Kind As ViewType
            Get
                Return ViewType.Bar
            End Get
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        ''' <summary>
        ''' In this stub, Pie and Doughnut both give a Pie3DSeriesView, and Line, Spline, Area and
        ''' Point give a SideBySideBarSeriesView, so those types are drawn as pies or bars;
        ''' DevExpress creates the matching view class for each type, such as PieSeriesView,
        ''' DoughnutSeriesView or LineSeriesView.
        ''' </summary>
        Friend Shared Function ForType(t As ViewType) As SeriesViewBase
            Select Case t
                Case ViewType.Pie, ViewType.Pie3D, ViewType.Doughnut : Return New Pie3DSeriesView()
                ' In this stub FullStackedBar is drawn as a plain stacked bar with absolute
                ' heights, while DevExpress scales each stack to 100 percent.
                Case ViewType.StackedBar, ViewType.FullStackedBar, ViewType.SideBySideStackedBar : Return New StackedBarSeriesView()
                Case Else : Return New SideBySideBarSeriesView()
            End Select
        End Function
    End Class
    Public Class SideBySideBarSeriesView
        Inherits SeriesViewBase
        ''' <summary>
        ''' BarWidth is never read when drawing in this stub: bars take fixed fractions of their
        ''' slot (0.6 when stacked, 0.8 shared between series side by side). In DevExpress, BarWidth
        ''' sets the bar width.
        ''' </summary>
        Public Property BarWidth As Double = 0.6
    End Class
    Public Class StackedBarSeriesView
        Inherits SideBySideBarSeriesView
        Friend Overrides ReadOnly Property Kind As ViewType
            Get
                Return ViewType.StackedBar
            End Get
        End Property
    End Class
    Public Class Pie3DSeriesView
        Inherits SeriesViewBase
        Friend Overrides ReadOnly Property Kind As ViewType
            Get
                Return ViewType.Pie3D
            End Get
        End Property
    End Class
    Public Class PieSeriesView
        Inherits Pie3DSeriesView
    End Class

    Public Class SeriesPoint
        Public Property Argument As String = ""
        Public Property Values As Double()
        Public Sub New(argument As Object, ParamArray values As Double())
            Me.Argument = Convert.ToString(argument) : Me.Values = values
        End Sub
        Public ReadOnly Property Value As Double
            Get
                Return If(Values Is Nothing OrElse Values.Length = 0, 0, Values(0))
            End Get
        End Property
    End Class

    Public Class SeriesPointCollection
        Inherits List(Of SeriesPoint)
        Public Overloads Sub AddRange(points As SeriesPoint())
            MyBase.AddRange(points)
        End Sub
    End Class

    Public Class ValueDataMemberCollection
        Inherits List(Of String)
        Public Overloads Sub AddRange(ParamArray members As String())
            MyBase.AddRange(members)
        End Sub
    End Class

    ''' <summary>The settings shared by series (also the template for series made from SeriesDataMember).</summary>
    Public Class SeriesBase
        Public Property ArgumentDataMember As String = ""
        Public ReadOnly Property ValueDataMembers As New ValueDataMemberCollection()
        Public Property View As SeriesViewBase = New SideBySideBarSeriesView()
        Public Property Label As SeriesLabelBase = New SideBySideBarSeriesLabel()
        Public Property LabelsVisibility As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowInLegend As Boolean = True
        Public Property ArgumentScaleType As Integer
        Public Property ValueScaleType As Integer
    End Class

    Public Class Series
        Inherits SeriesBase
        Public Property Name As String = ""
        Public Property DataSource As Object
        Public Property Visible As Boolean = True
        Public ReadOnly Property Points As New SeriesPointCollection()
        Public Sub New()
        End Sub
        Public Sub New(name As String, viewType As ViewType)
            Me.Name = name
            View = SeriesViewBase.ForType(viewType)
        End Sub
        ''' <summary>The points to draw: given points, or one point per row of DataSource.</summary>
        Friend Function PointsOf(source As Object) As List(Of SeriesPoint)
            If Points.Count > 0 OrElse (DataSource Is Nothing AndAlso source Is Nothing) Then Return Points.ToList()
            Dim list As New List(Of SeriesPoint)
            For Each row In XtraEditors.Repository.DataRows.Enumerate(If(DataSource, source))
                Dim arg = XtraEditors.Repository.DataRows.GetField(row, ArgumentDataMember)
                Dim vals = ValueDataMembers.Select(Function(m) ToDouble(XtraEditors.Repository.DataRows.GetField(row, m))).ToArray()
                list.Add(New SeriesPoint(arg, vals))
            Next
            Return list
        End Function
        Friend Shared Function ToDouble(v As Object) As Double
            If v Is Nothing OrElse IsDBNull(v) Then Return 0
            Dim d As Double
            Return If(Double.TryParse(Convert.ToString(v), d), d, 0)
        End Function
    End Class

    Public Class SeriesCollection
        Inherits System.Collections.ObjectModel.Collection(Of Series)
        Friend Owner As ChartControl
        Private _lock As Integer
        Public Sub AddRange(items As Series())
            _lock += 1
            For Each s In items
                Add(s)
            Next
            _lock -= 1
            Changed()
        End Sub
        Public Sub BeginUpdate()
            _lock += 1
        End Sub
        Public Sub EndUpdate()
            If _lock > 0 Then _lock -= 1
            Changed()
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As Series)
            MyBase.InsertItem(index, item)
            Changed()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed()
        End Sub
        Private Sub Changed()
            If _lock = 0 AndAlso Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    Public Class Legend
        Public Property Name As String = ""
        Public Property Visibility As DefaultBoolean = DefaultBoolean.Default
        Public Property Visible As Boolean = True
        Public Property Font As Font
        Public Property EnableAntialiasing As DefaultBoolean = DefaultBoolean.Default
        Public Property AlignmentHorizontal As Integer
        Public Property AlignmentVertical As Integer
    End Class

    Public Class ChartTitle
        Public Property Text As String = ""
        Public Property Font As Font
    End Class

    Public Class ChartTitleCollection
        Inherits List(Of ChartTitle)
    End Class

    Public Class BorderOptions
        Public Property Visibility As DefaultBoolean = DefaultBoolean.Default
        Public Property Color As Color = Color.Empty
    End Class

    Public Class CrosshairOptions
        Public Property ArgumentLineColor As Color = Color.Empty
        Public Property ValueLineColor As Color = Color.Empty
        Public Property ShowArgumentLine As Boolean
        Public Property ShowValueLine As Boolean
    End Class

    Public Class ChartPadding
        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Right As Integer
        Public Property Bottom As Integer
        Public Property All As Integer
    End Class

    Public Class Axis
        Public Property Visibility As DefaultBoolean = DefaultBoolean.Default
        Public Property Title As New ChartTitle()
    End Class

    Public Class Diagram
    End Class

    Public Class XYDiagram2D
        Inherits Diagram
        Public Property EnableAxisXZooming As Boolean
        Public Property EnableAxisYZooming As Boolean
        Public Property EnableAxisXScrolling As Boolean
        Public Property EnableAxisYScrolling As Boolean
    End Class

    Public Class XYDiagram
        Inherits XYDiagram2D
        Public Property Rotated As Boolean
        Public Property AxisX As New Axis()
        Public Property AxisY As New Axis()
    End Class

    Public Class SimpleDiagram3D
        Inherits Diagram
    End Class

    ''' <summary>The chart control: draws its series (or those made from SeriesTemplate and SeriesDataMember).</summary>
    Public Class ChartControl
        Inherits Control
        Implements ISupportInitialize
        Private _ds As Object
        Public ReadOnly Property Series As New SeriesCollection()
        Public Property SeriesTemplate As New SeriesBase()
        Public Property SeriesDataMember As String = ""
        Public Property Legend As New Legend()
        ''' <summary>
        ''' In this stub, Titles, Padding, PaletteName, CrosshairOptions, the legend alignments and
        ''' the axis titles are only stored and never affect painting. DevExpress draws chart titles
        ''' and applies these settings.
        ''' </summary>
        Public ReadOnly Property Titles As New ChartTitleCollection()
        Public Property BorderOptions As New BorderOptions()
        Public Property CrosshairOptions As New CrosshairOptions()
        Public Shadows Property Padding As New ChartPadding()
        Public Property AppearanceNameSerializable As String = ""
        Public Property PaletteName As String = ""
        Public Property AnimationStartMode As ChartAnimationMode
        Public Property Diagram As Diagram = New XYDiagram()
        Private Shared ReadOnly Palette As Color() = {Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.Goldenrod, Color.MediumPurple, Color.DarkCyan, Color.Chocolate, Color.SlateGray}

        Public Sub New()
            Series.Owner = Me
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            DoubleBuffered = True
            BackColor = Color.White
            Size = New Size(300, 200)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Public Property SeriesSerializable As Series()
            Get
                Return Series.ToArray()
            End Get
            Set(value As Series())
                Series.Clear()
                If value IsNot Nothing Then Series.AddRange(value)
            End Set
        End Property
        Public Property DataSource As Object
            Get
                Return _ds
            End Get
            Set(value As Object)
                _ds = value
                Invalidate()
            End Set
        End Property
        Public Sub RefreshData()
            Invalidate()
        End Sub
        Public Sub ClearCache()
        End Sub
        ''' <summary>
        ''' In this stub ClearSelection has an empty body, while DevExpress clears the chart's
        ''' selected elements.
        ''' </summary>
        Public Sub ClearSelection()
        End Sub
        ''' <summary>
        ''' In this stub Animate only repaints without any animation, unlike DevExpress, which
        ''' replays the series animation.
        ''' </summary>
        Public Sub Animate()
            Invalidate()
        End Sub

        ''' <summary>The series to draw: the chart's own, or one per SeriesDataMember value built from the template.</summary>
        Public Function VisibleSeries() As List(Of Tuple(Of String, SeriesViewBase, List(Of SeriesPoint), Boolean))
            Dim result As New List(Of Tuple(Of String, SeriesViewBase, List(Of SeriesPoint), Boolean))
            For Each s In Series
                If s.Visible Then result.Add(Tuple.Create(s.Name, s.View, s.PointsOf(_ds), s.LabelsVisibility <> DefaultBoolean.False))
            Next
            If _ds IsNot Nothing AndAlso SeriesTemplate.ArgumentDataMember <> "" AndAlso SeriesTemplate.ValueDataMembers.Count > 0 Then
                Dim groups As New Dictionary(Of String, List(Of SeriesPoint))
                Dim order As New List(Of String)
                For Each row In XtraEditors.Repository.DataRows.Enumerate(_ds)
                    Dim key = If(SeriesDataMember = "", "", Convert.ToString(XtraEditors.Repository.DataRows.GetField(row, SeriesDataMember)))
                    If Not groups.ContainsKey(key) Then groups(key) = New List(Of SeriesPoint) : order.Add(key)
                    Dim arg = XtraEditors.Repository.DataRows.GetField(row, SeriesTemplate.ArgumentDataMember)
                    groups(key).Add(New SeriesPoint(arg, SeriesTemplate.ValueDataMembers.Select(Function(m) XtraCharts.Series.ToDouble(XtraEditors.Repository.DataRows.GetField(row, m))).ToArray()))
                Next
                For Each k In order
                    result.Add(Tuple.Create(k, SeriesTemplate.View, groups(k), SeriesTemplate.LabelsVisibility <> DefaultBoolean.False))
                Next
            End If
            Return result
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim area As New Rectangle(8, 8, Math.Max(1, Width - 16), Math.Max(1, Height - 16))
            If BorderOptions.Visibility <> DefaultBoolean.False Then g.DrawRectangle(Pens.Gray, 0, 0, Width - 1, Height - 1)
            Dim all = VisibleSeries()
            If all.Count = 0 Then Return
            Dim font = If(Legend.Font, Me.Font)
            Dim showLegend = Legend.Visibility <> DefaultBoolean.False AndAlso Legend.Visible
            ' When the first series has a pie view, this stub draws only that series and skips the
            ' rest, whereas DevExpress draws one pie per series.
            If TypeOf all(0).Item2 Is Pie3DSeriesView Then
                DrawPie(g, area, all(0), font, showLegend)
            Else
                DrawBars(g, area, all, font, showLegend)
            End If
        End Sub

        Private Sub DrawPie(g As Graphics, area As Rectangle, s As Tuple(Of String, SeriesViewBase, List(Of SeriesPoint), Boolean), font As Font, showLegend As Boolean)
            Dim pts = s.Item3
            Dim total = pts.Sum(Function(p) Math.Abs(p.Value))
            If total <= 0 Then Return
            Dim d = Math.Min(area.Height, If(showLegend, area.Width * 2 \ 3, area.Width))
            Dim pie As New Rectangle(area.Left, area.Top + (area.Height - d) \ 2, d, d)
            Dim start = -90.0F
            For i = 0 To pts.Count - 1
                Dim sweep = CSng(360 * Math.Abs(pts(i).Value) / total)
                Using br As New SolidBrush(Palette(i Mod Palette.Length))
                    g.FillPie(br, pie, start, sweep)
                End Using
                start += sweep
                If showLegend Then
                    Dim y = area.Top + i * (font.Height + 4)
                    Using br As New SolidBrush(Palette(i Mod Palette.Length))
                        g.FillRectangle(br, pie.Right + 10, y, 10, 10)
                    End Using
                    g.DrawString(pts(i).Argument & If(s.Item4, ": " & pts(i).Value.ToString("G4"), ""), font, Brushes.Black, pie.Right + 24, y - 2)
                End If
            Next
        End Sub

        Private Sub DrawBars(g As Graphics, area As Rectangle, all As List(Of Tuple(Of String, SeriesViewBase, List(Of SeriesPoint), Boolean)), font As Font, showLegend As Boolean)
            Dim xy = TryCast(Diagram, XYDiagram)
            Dim rotated = xy IsNot Nothing AndAlso xy.Rotated
            Dim stacked = all.All(Function(s) s.Item2.Kind = ViewType.StackedBar)
            Dim args As New List(Of String)
            For Each s In all
                For Each p In s.Item3
                    If Not args.Contains(p.Argument) Then args.Add(p.Argument)
                Next
            Next
            If args.Count = 0 Then Return
            Dim valueAt = Function(s As Tuple(Of String, SeriesViewBase, List(Of SeriesPoint), Boolean), a As String) s.Item3.Where(Function(p) p.Argument = a).Sum(Function(p) p.Value)
            Dim maxV = 0.0, minV = 0.0
            For Each a In args
                If stacked Then
                    maxV = Math.Max(maxV, all.Sum(Function(s) Math.Max(0, valueAt(s, a))))
                    minV = Math.Min(minV, all.Sum(Function(s) Math.Min(0, valueAt(s, a))))
                Else
                    For Each s In all
                        maxV = Math.Max(maxV, valueAt(s, a)) : minV = Math.Min(minV, valueAt(s, a))
                    Next
                End If
            Next
            If maxV - minV <= 0 Then maxV = minV + 1
            If showLegend Then
                Dim lx = area.Left
                For i = 0 To all.Count - 1
                    Using br As New SolidBrush(Palette(i Mod Palette.Length))
                        g.FillRectangle(br, lx, area.Top, 10, 10)
                    End Using
                    g.DrawString(all(i).Item1, font, Brushes.Black, lx + 12, area.Top - 2)
                    lx += 24 + CInt(g.MeasureString(all(i).Item1, font).Width)
                Next
                area = New Rectangle(area.Left, area.Top + font.Height + 4, area.Width, Math.Max(1, area.Height - font.Height - 4))
            End If
            Dim slots = args.Count
            Dim along = If(rotated, area.Height, area.Width)
            Dim across = If(rotated, area.Width, area.Height)
            Dim slot = along / CDbl(slots)
            Dim zero = across * maxV / (maxV - minV)
            For ai = 0 To args.Count - 1
                Dim posPos = 0.0, negPos = 0.0
                For si = 0 To all.Count - 1
                    Dim v = valueAt(all(si), args(ai))
                    Dim len = across * Math.Abs(v) / (maxV - minV)
                    Dim start As Double, w As Double, off As Double
                    If stacked Then
                        w = slot * 0.6 : off = slot * 0.2
                        If v >= 0 Then start = zero - posPos - len : posPos += len Else start = zero + negPos : negPos += len
                    Else
                        w = slot * 0.8 / all.Count : off = slot * 0.1 + si * w
                        start = If(v >= 0, zero - len, zero)
                    End If
                    Dim r As RectangleF
                    If rotated Then
                        ' values grow to the right from the left edge
                        Dim x = area.Left + (across - zero) + If(v >= 0, If(stacked, posPos - len, 0), -(If(stacked, negPos, len)))
                        r = New RectangleF(CSng(x), CSng(area.Top + ai * slot + off), CSng(len), CSng(w))
                    Else
                        r = New RectangleF(CSng(area.Left + ai * slot + off), CSng(area.Top + start), CSng(w), CSng(len))
                    End If
                    Using br As New SolidBrush(Palette(si Mod Palette.Length))
                        g.FillRectangle(br, r)
                    End Using
                    If all(si).Item4 AndAlso v <> 0 Then g.DrawString(v.ToString("G4"), font, Brushes.Black, r.Left, r.Top)
                Next
                Dim labelPt = If(rotated, New PointF(area.Left, CSng(area.Top + ai * slot)), New PointF(CSng(area.Left + ai * slot), area.Bottom - font.Height))
                g.DrawString(args(ai), font, Brushes.DimGray, labelPt)
            Next
        End Sub
    End Class

End Namespace
