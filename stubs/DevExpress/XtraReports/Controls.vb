' Stand-in for DevExpress (DevExpress.XtraReports.UI): report controls, bands, bindings, summaries,
' calculated fields and parameters. Units are hundredths of an inch, as in the report designer files.
Imports System.ComponentModel
Imports System.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting

Namespace DevExpress.XtraReports

    Public Enum ScriptLanguage
        CSharp = 0
        VisualBasic = 1
        JScript = 2
    End Enum

End Namespace

Namespace DevExpress.XtraReports.Parameters

    Public Class Parameter
        Inherits Component
        Public Property Name As String = ""
        Public Property Description As String = ""
        Public Property Value As Object
        Public Property Type As Type = GetType(String)
        Public Property Visible As Boolean = True
        Public Property MultiValue As Boolean
        Public Property AllowNull As Boolean
        Public Sub New()
        End Sub
        Public Sub New(name As String, value As Object)
            Me.Name = name : Me.Value = value
        End Sub
    End Class

    Public Class ParameterCollection
        Inherits System.Collections.ObjectModel.Collection(Of Parameter)
        Default Public Overloads ReadOnly Property Item(name As String) As Parameter
            Get
                Return Me.FirstOrDefault(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public Sub AddRange(items As Parameter())
            For Each p In items
                Add(p)
            Next
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraReports.UI

    Public Enum SummaryRunning
        None = 0
        Group = 1
        Page = 2
        Report = 3
    End Enum

    ''' <summary>
    ''' Only these members are declared. DevExpress also has the standard-deviation and variance
    ''' functions (StdDev, Var and their D and P forms), which this stub cannot express.
    ''' </summary>
    Public Enum SummaryFunc
        Sum = 0
        Avg = 1
        Count = 2
        Max = 3
        Min = 4
        RecordNumber = 5
        Median = 6
        DCount = 7
        DSum = 8
        DAvg = 9
        Custom = 10
        Percentage = 11
        RunningSum = 12
    End Enum

    Public Enum XRColumnSortOrder
        None = 0
        Ascending = 1
        Descending = 2
    End Enum

    Public Enum PageInfo
        None = 0
        Number = 1
        NumberOfTotal = 2
        RomLowNumber = 3
        RomHiNumber = 4
        DateTime = 5
        UserName = 6
        Total = 7
    End Enum

    Public Enum GroupUnion
        None = 0
        WholePage = 1
        WithFirstDetail = 2
    End Enum

    Public Enum PageBreak
        None = 0
        BeforeBand = 1
        AfterBand = 2
        BeforeBandExceptFirstEntry = 3
        AfterBandExceptLastEntry = 4
    End Enum

    Public Enum LineStyleValue
        Solid = 0
    End Enum

    ''' <summary>Which of a control's own style settings are in force (the others come from its parent).</summary>
    Public Class StylePriority
        Public Property UseFont As Boolean = True
        Public Property UseTextAlignment As Boolean = True
        Public Property UseBorders As Boolean = True
        Public Property UsePadding As Boolean = True
        Public Property UseBackColor As Boolean = True
        Public Property UseForeColor As Boolean = True
        Public Property UseBorderColor As Boolean = True
        Public Property UseBorderWidth As Boolean = True
        Public Property UseBorderDashStyle As Boolean = True
    End Class

    ''' <summary>Binds a property (Text) of a control to a field ("Table.Field" or "Field") of the report's data.</summary>
    Public Class XRBinding
        Public Property PropertyName As String = "Text"
        Public Property DataSource As Object
        Public Property DataMember As String = ""
        Public Property FormatString As String = ""
        Public Sub New()
        End Sub
        Public Sub New(propertyName As String, dataSource As Object, dataMember As String)
            Me.PropertyName = propertyName : Me.DataSource = dataSource : Me.DataMember = If(dataMember, "")
        End Sub
        Public Sub New(propertyName As String, dataSource As Object, dataMember As String, formatString As String)
            Me.New(propertyName, dataSource, dataMember)
            Me.FormatString = If(formatString, "")
        End Sub
        Public Sub New(dataSource As Object, dataMember As String, propertyName As String, formatString As String, dummy As Boolean)
            Me.New(propertyName, dataSource, dataMember, formatString)
        End Sub
    End Class

    Public Class XRBindingCollection
        Inherits System.Collections.ObjectModel.Collection(Of XRBinding)
        Public Sub AddRange(items As XRBinding())
            For Each b In items
                Add(b)
            Next
        End Sub
        Public Overloads Function Add(propertyName As String, dataSource As Object, dataMember As String) As XRBinding
            Dim b As New XRBinding(propertyName, dataSource, dataMember)
            Add(b)
            Return b
        End Function
        Public Overloads Function Add(propertyName As String, dataSource As Object, dataMember As String, formatString As String) As XRBinding
            Dim b As New XRBinding(propertyName, dataSource, dataMember, formatString)
            Add(b)
            Return b
        End Function
        Default Public Overloads ReadOnly Property Item(propertyName As String) As XRBinding
            Get
                Return Me.FirstOrDefault(Function(b) String.Equals(b.PropertyName, propertyName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    ''' <summary>A summary of the bound field, over the group, page or report as it is printed.</summary>
    Public Class XRSummary
        Public Property Func As SummaryFunc = SummaryFunc.Sum
        Public Property Running As SummaryRunning = SummaryRunning.None
        Public Property FormatString As String = ""
        Public Property IgnoreNullValues As Boolean
        Public Sub New()
        End Sub
        Public Sub New(running As SummaryRunning, func As SummaryFunc, formatString As String)
            Me.Running = running : Me.Func = func : Me.FormatString = If(formatString, "")
        End Sub
        ''' <summary>The summary of the given values (one value per row in scope).</summary>
        Public Function Compute(values As IList(Of Object)) As Object
            Dim vals = If(IgnoreNullValues, values.Where(Function(v) v IsNot Nothing AndAlso Not IsDBNull(v)).ToList(), values.ToList())
            Dim nums = vals.Select(Function(v) ToDec(v)).ToList()
            Select Case Func
                Case SummaryFunc.Sum, SummaryFunc.RunningSum : Return nums.Sum()
                Case SummaryFunc.Avg : Return If(nums.Count = 0, 0D, nums.Average())
                Case SummaryFunc.Count : Return vals.Count
                Case SummaryFunc.RecordNumber : Return values.Count
                Case SummaryFunc.Max : Return If(nums.Count = 0, CObj(Nothing), nums.Max())
                Case SummaryFunc.Min : Return If(nums.Count = 0, CObj(Nothing), nums.Min())
                Case SummaryFunc.DCount : Return vals.Select(Function(v) Convert.ToString(v)).Distinct().Count()
                Case SummaryFunc.DSum : Return vals.Select(Function(v) Convert.ToString(v)).Distinct().Sum(Function(s) ToDec(s))
                Case SummaryFunc.DAvg
                    Dim d = vals.Select(Function(v) Convert.ToString(v)).Distinct().Select(Function(s) ToDec(s)).ToList()
                    Return If(d.Count = 0, 0D, d.Average())
                Case SummaryFunc.Median
                    If nums.Count = 0 Then Return Nothing
                    Dim s = nums.OrderBy(Function(x) x).ToList()
                    Return If(s.Count Mod 2 = 1, s(s.Count \ 2), (s(s.Count \ 2 - 1) + s(s.Count \ 2)) / 2)
                ' Custom and Percentage land here and give the plain sum of the values. In
                ' DevExpress, a Custom summary takes its result from the SummaryGetResult event
                ' and Percentage gives a share of the total; this stub does neither.
                Case Else : Return nums.Sum()
            End Select
        End Function
        Friend Shared Function ToDec(v As Object) As Decimal
            If v Is Nothing OrElse IsDBNull(v) Then Return 0D
            Dim d As Decimal
            If TypeOf v Is Boolean Then Return If(CBool(v), 1D, 0D)
            If Decimal.TryParse(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then Return d
            If Decimal.TryParse(Convert.ToString(v), d) Then Return d
            Return 0D
        End Function
    End Class

    Public Class CalculatedField
        Inherits Component
        Public Property Name As String = ""
        Public Property DataMember As String = ""
        Public Property Expression As String = ""
        Public Property DisplayName As String = ""
        Public Property FieldType As Integer
        Public Property DataSource As Object
    End Class

    Public Class CalculatedFieldCollection
        Inherits System.Collections.ObjectModel.Collection(Of CalculatedField)
        Public Sub AddRange(items As CalculatedField())
            For Each c In items
                Add(c)
            Next
        End Sub
        Default Public Overloads ReadOnly Property Item(name As String) As CalculatedField
            Get
                Return Me.FirstOrDefault(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public Class GroupField
        Public Property FieldName As String = ""
        Public Property SortOrder As XRColumnSortOrder = XRColumnSortOrder.Ascending
        Public Sub New()
        End Sub
        Public Sub New(fieldName As String)
            Me.FieldName = fieldName
        End Sub
        Public Sub New(fieldName As String, sortOrder As XRColumnSortOrder)
            Me.FieldName = fieldName : Me.SortOrder = sortOrder
        End Sub
    End Class

    Public Class GroupFieldCollection
        Inherits System.Collections.ObjectModel.Collection(Of GroupField)
        Public Sub AddRange(items As GroupField())
            For Each g In items
                Add(g)
            Next
        End Sub
    End Class

    Public Class PrintEventArgs2
        Inherits CancelEventArgs
    End Class

    Public Class XRControlCollection
        Inherits System.Collections.ObjectModel.Collection(Of XRControl)
        Friend Owner As XRControl
        Public Sub AddRange(items As XRControl())
            For Each c In items
                Add(c)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As XRControl)
            item.Parent = Owner
            MyBase.InsertItem(index, item)
        End Sub
        Default Public Overloads ReadOnly Property Item(name As String) As XRControl
            Get
                Return Me.FirstOrDefault(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    ''' <summary>The base of report controls: position, size, style, text, bindings and summary.</summary>
    Public Class XRControl
        Inherits Component
        Implements ISupportInitialize
        Private _font As Font
        Private _align As TextAlignment?
        Private _borders As BorderSide?
        Private _padding As PaddingInfo?
        Private _fore As Color = Color.Empty
        Private _back As Color = Color.Empty
        Private _borderColor As Color = Color.Empty
        Public Property Name As String = ""
        Public Overridable Property Text As String = ""
        Public Property LocationFloat As PointFloat
        Public Property SizeF As SizeF = New SizeF(100, 23)
        Public Property Visible As Boolean = True
        Public Property Multiline As Boolean
        Public Property WordWrap As Boolean = True
        Public Property CanGrow As Boolean = True
        Public Property CanShrink As Boolean
        Public Property KeepTogether As Boolean
        Public Property Tag As Object
        Public Property Dpi As Single = 100
        Public Property BorderWidth As Single = 1
        Public Property BorderDashStyle As BorderDashStyle
        Public Property TextFormatString As String = ""
        Public Property NullValueText As String = ""
        Public Property Summary As New XRSummary()
        Public Property StylePriority As New StylePriority()
        Public Property Bookmark As String = ""
        Public Property NavigateUrl As String = ""
        Public Property AnchorVertical As Integer
        Public Property AnchorHorizontal As Integer
        Public Property ProcessDuplicatesMode As Integer
        Public ReadOnly Property DataBindings As New XRBindingCollection()
        Public ReadOnly Property Controls As New XRControlCollection()
        Public Property Parent As XRControl
        Public Event BeforePrint As PrintEventHandler
        Public Event AfterPrint As EventHandler

        Public Sub New()
            Controls.Owner = Me
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property LocationF As PointF
            Get
                Return New PointF(LocationFloat.X, LocationFloat.Y)
            End Get
            Set(value As PointF)
                LocationFloat = New PointFloat(value.X, value.Y)
            End Set
        End Property
        Public Property WidthF As Single
            Get
                Return SizeF.Width
            End Get
            Set(value As Single)
                SizeF = New SizeF(value, SizeF.Height)
            End Set
        End Property
        Public Overridable Property HeightF As Single
            Get
                Return SizeF.Height
            End Get
            Set(value As Single)
                SizeF = New SizeF(SizeF.Width, value)
            End Set
        End Property
        Public Property LeftF As Single
            Get
                Return LocationFloat.X
            End Get
            Set(value As Single)
                LocationFloat = New PointFloat(value, LocationFloat.Y)
            End Set
        End Property
        Public Property TopF As Single
            Get
                Return LocationFloat.Y
            End Get
            Set(value As Single)
                LocationFloat = New PointFloat(LocationFloat.X, value)
            End Set
        End Property
        Public ReadOnly Property BoundsF As RectangleF
            Get
                Return New RectangleF(LocationFloat.X, LocationFloat.Y, SizeF.Width, SizeF.Height)
            End Get
        End Property

        ' Style values: the control's own when set, else the parent's.
        Public Property Font As Font
            Get
                ' These style getters never read StylePriority, so an own value, once set, always
                ' wins. In DevExpress, a cleared flag such as UseFont makes the control use the
                ' inherited or style value instead.
                If _font IsNot Nothing Then Return _font
                Return If(Parent IsNot Nothing, Parent.Font, New Font("Times New Roman", 9.75F))
            End Get
            Set(value As Font)
                _font = value
            End Set
        End Property
        Public Property TextAlignment As TextAlignment
            Get
                If _align.HasValue Then Return _align.Value
                Return If(Parent IsNot Nothing, Parent.TextAlignment, TextAlignment.TopLeft)
            End Get
            Set(value As TextAlignment)
                _align = value
            End Set
        End Property
        Public Property Borders As BorderSide
            Get
                If _borders.HasValue Then Return _borders.Value
                Return If(Parent IsNot Nothing AndAlso Not TypeOf Parent Is Band, Parent.Borders, BorderSide.None)
            End Get
            Set(value As BorderSide)
                _borders = value
            End Set
        End Property
        Public Property Padding As PaddingInfo
            Get
                If _padding.HasValue Then Return _padding.Value
                Return If(Parent IsNot Nothing, Parent.Padding, PaddingInfo.Empty)
            End Get
            Set(value As PaddingInfo)
                _padding = value
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                If _fore <> Color.Empty Then Return _fore
                Return If(Parent IsNot Nothing, Parent.ForeColor, Color.Black)
            End Get
            Set(value As Color)
                _fore = value
            End Set
        End Property
        Public Property BackColor As Color
            Get
                ' Unlike the other style getters here, an unset BackColor is not taken from the
                ' parent and stays Color.Empty. In DevExpress, BackColor is inherited from the
                ' parent, as ForeColor is.
                Return _back
            End Get
            Set(value As Color)
                _back = value
            End Set
        End Property
        Public Property BorderColor As Color
            Get
                If _borderColor <> Color.Empty Then Return _borderColor
                Return If(Parent IsNot Nothing, Parent.BorderColor, Color.Black)
            End Get
            Set(value As Color)
                _borderColor = value
            End Set
        End Property

        ''' <summary>The report the control belongs to.</summary>
        Public ReadOnly Property RootReport As XtraReport
            Get
                Dim c As XRControl = Me
                While c IsNot Nothing AndAlso Not TypeOf c Is XtraReport
                    c = c.Parent
                End While
                Return DirectCast(c, XtraReport)
            End Get
        End Property
        Public ReadOnly Property Band As Band
            Get
                Dim c As XRControl = Me
                While c IsNot Nothing AndAlso Not TypeOf c Is Band
                    c = c.Parent
                End While
                Return DirectCast(c, Band)
            End Get
        End Property
        Public ReadOnly Property Report As XtraReport
            Get
                Return RootReport
            End Get
        End Property

        Friend Function RaiseBeforePrint() As Boolean
            Dim e As New PrintEventArgs()
            RaiseEvent BeforePrint(Me, e)
            Return Not e.Cancel
        End Function
        Friend Sub RaiseAfterPrint()
            RaiseEvent AfterPrint(Me, EventArgs.Empty)
        End Sub
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public Class PrintEventArgs
        Inherits CancelEventArgs
    End Class
    Public Delegate Sub PrintEventHandler(sender As Object, e As PrintEventArgs)

    Public Class XRLabel
        Inherits XRControl
        Public Property AutoWidth As Boolean
        Public Property Angle As Single
    End Class

    Public Class XRRichText
        Inherits XRLabel
    End Class

    Public Class XRCheckBox
        Inherits XRLabel
        Public Property Checked As Boolean
    End Class

    Public Class XRPageInfo
        Inherits XRLabel
        Public Property PageInfo As PageInfo = PageInfo.NumberOfTotal
        Public Property StartPageNumber As Integer = 1
        Public Property Format As String
            Get
                Return TextFormatString
            End Get
            Set(value As String)
                TextFormatString = value
            End Set
        End Property
    End Class

    Public Class XRLine
        Inherits XRControl
        Public Property LineStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid
        Public Property LineWidth As Single = 1
        Public Property LineDirection As Integer
    End Class

    Public Class XRShape
        Inherits XRControl
    End Class

    Public Class XRPictureBox
        Inherits XRControl
        Public Property Image As Image
        Public Property ImageUrl As String = ""
        Public Property Sizing As ImageSizeMode
        Public Property ImageAlignment As Integer
    End Class

    Public Class XRBarCode
        Inherits XRControl
        Public Property Symbology As Object
        Public Property AutoModule As Boolean
        Public Property [Module] As Single = 2
        Public Property ShowText As Boolean = True
        Public Property BinaryData As Byte()
    End Class

    Public Class XRPanel
        Inherits XRControl
    End Class

    Public Class XRPageBreak
        Inherits XRControl
    End Class

    Public Class XRSubreport
        Inherits XRControl
        Public Property ReportSource As XtraReport
        Public Property ReportSourceUrl As String = ""
    End Class

    Public Class XRTableCell
        Inherits XRControl
        Public Property Weight As Double = 1
        Public Property RowSpan As Integer = 1
    End Class

    Public Class XRTableCellCollection
        Inherits System.Collections.ObjectModel.Collection(Of XRTableCell)
        Friend Owner As XRTableRow
        Public Sub AddRange(items As XRTableCell())
            For Each c In items
                Add(c)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As XRTableCell)
            item.Parent = Owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class XRTableRow
        Inherits XRControl
        Public Property Weight As Double = 1
        Public ReadOnly Property Cells As New XRTableCellCollection()
        Public Sub New()
            Cells.Owner = Me
        End Sub
    End Class

    Public Class XRTableRowCollection
        Inherits System.Collections.ObjectModel.Collection(Of XRTableRow)
        Friend Owner As XRTable
        Public Sub AddRange(items As XRTableRow())
            For Each r In items
                Add(r)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As XRTableRow)
            item.Parent = Owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class XRTable
        Inherits XRControl
        Public ReadOnly Property Rows As New XRTableRowCollection()
        Public Sub New()
            Rows.Owner = Me
        End Sub
        ''' <summary>
        ''' Empty here, as is EndInitTable. In DevExpress this pair suspends and then resumes the
        ''' table's layout, while this stub never sizes rows or cells from their Weight at all.
        ''' </summary>
        Public Sub BeginInitTable()
        End Sub
        Public Sub EndInitTable()
        End Sub
    End Class

    ''' <summary>A control drawn across bands (a box or a line from StartBand to EndBand).</summary>
    Public Class XRCrossBandControl
        Inherits XRControl
        Public Property StartBand As Band
        Public Property EndBand As Band
        Public Property StartPointFloat As PointFloat
        Public Property EndPointFloat As PointFloat
    End Class

    Public Class XRCrossBandBox
        Inherits XRCrossBandControl
    End Class

    Public Class XRCrossBandLine
        Inherits XRCrossBandControl
    End Class

    ' ---- bands ----
    Public Class Band
        Inherits XRControl
        Public Property Expanded As Boolean = True
        Public Property PageBreak As PageBreak
        Public Property KeepTogetherWithDetailReports As Boolean
        Public Overrides Property HeightF As Single
            Get
                Return SizeF.Height
            End Get
            Set(value As Single)
                SizeF = New SizeF(SizeF.Width, value)
            End Set
        End Property
        Public Sub New()
            SizeF = New SizeF(0, 100)
        End Sub
    End Class

    Public Class TopMarginBand
        Inherits Band
    End Class
    Public Class BottomMarginBand
        Inherits Band
    End Class
    Public Class ReportHeaderBand
        Inherits Band
    End Class
    Public Class ReportFooterBand
        Inherits Band
        Public Property PrintAtBottom As Boolean
    End Class
    Public Class PageHeaderBand
        Inherits Band
    End Class
    Public Class PageFooterBand
        Inherits Band
    End Class
    Public Class DetailBand
        Inherits Band
        Public ReadOnly Property SortFields As New GroupFieldCollection()
        Public Property RepeatCountOnEmptyDataSource As Integer = 1
    End Class
    Public Class GroupHeaderBand
        Inherits Band
        Public ReadOnly Property GroupFields As New GroupFieldCollection()
        Public Property Level As Integer
        Public Property GroupUnion As GroupUnion
        Public Property RepeatEveryPage As Boolean
    End Class
    Public Class GroupFooterBand
        Inherits Band
        Public Property Level As Integer
        ''' <summary>
        ''' A plain Integer here, where DevExpress types it as the GroupFooterUnion enumeration, so
        ''' values are not checked against that enumeration's members.
        ''' </summary>
        Public Property GroupUnion As Integer
        Public Property PrintAtBottom As Boolean
        Public Property RepeatEveryPage As Boolean
    End Class
    Public Class DetailReportBand
        Inherits Band
        Public Property DataSource As Object
        Public Property DataMember As String = ""
        Public Property Level As Integer
        Public ReadOnly Property Bands As New BandCollection()
    End Class

    Public Class BandCollection
        Inherits System.Collections.ObjectModel.Collection(Of Band)
        Friend Owner As XRControl
        Public Sub AddRange(items As Band())
            For Each b In items
                Add(b)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As Band)
            item.Parent = Owner
            MyBase.InsertItem(index, item)
        End Sub
        Public Function GetBandByType(t As Type) As Band
            Return Me.FirstOrDefault(Function(b) t.IsInstanceOfType(b))
        End Function
        Default Public Overloads ReadOnly Property Item(name As String) As Band
            Get
                Return Me.FirstOrDefault(Function(b) String.Equals(b.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public Class XRCrossBandControlCollection
        Inherits System.Collections.ObjectModel.Collection(Of XRCrossBandControl)
        Friend Owner As XRControl
        Public Sub AddRange(items As XRCrossBandControl())
            For Each c In items
                Add(c)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As XRCrossBandControl)
            item.Parent = Owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

End Namespace
