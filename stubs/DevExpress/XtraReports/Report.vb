' Stand-in for DevExpress (DevExpress.XtraReports.UI.XtraReport): binds its controls to the rows of its
' DataSource, works out the summaries (running per group, page or report), lays the bands out into pages
' of its PrintingSystem, previews, prints, exports, and saves/loads its layout as XML (.repx).
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.Parameters

Namespace DevExpress.XtraReports.UI

    Public Class XtraReport
        Inherits XRControl
        Private _ps As PrintingSystem
        Public ReadOnly Property Bands As New BandCollection()
        Public ReadOnly Property CalculatedFields As New CalculatedFieldCollection()
        Public ReadOnly Property Parameters As New ParameterCollection()
        Public ReadOnly Property CrossBandControls As New XRCrossBandControlCollection()
        Public Property DataSource As Object
        Public Property DataMember As String = ""
        Public Property DataAdapter As Object
        Public Property FilterString As String = ""
        Public Property XmlDataPath As String = ""
        Public Property Margins As New Margins(100, 100, 100, 100)
        Public Property PaperKind As PaperKind = PaperKind.Letter
        Public Property Landscape As Boolean
        Public Property PageWidth As Integer = 850
        Public Property PageHeight As Integer = 1100
        Public Property PrinterName As String = ""
        Public Property DisplayName As String = ""
        Public Property Version As String = ""
        Public Property ScriptLanguage As ScriptLanguage
        Public Property ScriptsSource As String = ""
        Public Property RequestParameters As Boolean = True
        Public Property ShowPrintMarginsWarning As Boolean = True
        Public Property ShowPrintStatusDialog As Boolean = True
        Public Property ShowPreviewMarginLines As Boolean = True
        Public Property ReportUnit As Integer
        Public Property SnapGridSize As Single
        Public Property DrawGrid As Boolean
        Public Property ExportOptions As New ExportOptions()
        Public Property PrintingSystemExportOptions As ExportOptions
        Public Property StyleSheetPath As String = ""

        Public Sub New()
            Bands.Owner = Me
            CrossBandControls.Owner = Me
            Font = New Font("Times New Roman", 9.75F)
        End Sub

        ''' <summary>The printing system that holds the built pages (built on first use).</summary>
        Public ReadOnly Property PrintingSystem As PrintingSystem
            Get
                If _ps Is Nothing Then
                    _ps = New PrintingSystem()
                    _ps.ExportOptions = ExportOptions
                    _ps.Builder = Sub() CreateDocument()
                End If
                Return _ps
            End Get
        End Property
        Public ReadOnly Property Pages As PageList
            Get
                Return PrintingSystem.Pages
            End Get
        End Property

        ' ---- data ----
        ''' <summary>The rows the detail band repeats over: DataSource (table DataMember of a DataSet) filtered by FilterString.</summary>
        Friend Function DataRowsList() As List(Of Object)
            Dim ds = DataSource
            If TypeOf ds Is DataSet Then
                Dim set1 = DirectCast(ds, DataSet)
                If DataMember <> "" AndAlso set1.Tables.Contains(DataMember) Then
                    ds = set1.Tables(DataMember)
                ElseIf set1.Tables.Count > 0 Then
                    ds = set1.Tables(0)
                Else
                    ds = Nothing
                End If
            End If
            Dim rows As New List(Of Object)
            If ds Is Nothing Then Return rows
            If TypeOf ds Is DataTable Then ds = DirectCast(ds, DataTable).DefaultView
            If TypeOf ds Is IListSource Then ds = DirectCast(ds, IListSource).GetList()
            Dim en = TryCast(ds, IEnumerable)
            If en Is Nothing OrElse TypeOf ds Is String Then
                rows.Add(ds)
                Return rows
            End If
            For Each r In en
                If FilterString = "" OrElse CriteriaEvaluator.Truth(CriteriaEvaluator.Evaluate(FilterString, Function(f) FieldValue(r, f))) Then rows.Add(r)
            Next
            Return rows
        End Function

        ''' <summary>The value of a field of a row: a column, a calculated field or a parameter.</summary>
        Friend Function FieldValue(row As Object, field As String) As Object
            If String.IsNullOrEmpty(field) Then Return Nothing
            If field.StartsWith("Parameters.", StringComparison.OrdinalIgnoreCase) Then
                Dim p = Parameters(field.Substring(11))
                Return If(p Is Nothing, Nothing, p.Value)
            End If
            Dim name = field
            ' "PAYREG._CGST_2.5%": the data member ends at the first dot; the field's own name may hold one.
            Dim dot = name.IndexOf("."c)
            If dot >= 0 Then name = name.Substring(dot + 1)
            Dim drv = TryCast(row, DataRowView)
            Dim dr = If(drv Is Nothing, TryCast(row, DataRow), drv.Row)
            If dr IsNot Nothing AndAlso dr.Table.Columns.Contains(name) Then Return dr(name)
            Dim cf = CalculatedFields(name)
            If cf IsNot Nothing Then Return CriteriaEvaluator.Evaluate(cf.Expression, Function(f) FieldValue(row, f))
            If dr Is Nothing AndAlso row IsNot Nothing Then
                Dim pd = TypeDescriptor.GetProperties(row).Find(name, True)
                If pd IsNot Nothing Then Return pd.GetValue(row)
            End If
            Dim prm = Parameters(name)
            If prm IsNot Nothing Then Return prm.Value
            Return Nothing
        End Function

        ' ---- building ----
        Public Sub CreateDocument()
            CreateDocument(False)
        End Sub
        ''' <summary>Lays the bands out over the data rows into the pages of PrintingSystem.</summary>
        Public Sub CreateDocument(buildPagesInBackground As Boolean)
            Dim ps = PrintingSystem
            ps.Document.Clear()
            ps.Document.Name = If(DisplayName <> "", DisplayName, If(Name <> "", Name, "Report"))
            ps.PrinterName = PrinterName
            Dim engine As New ReportLayoutEngine(Me)
            engine.Build(ps.Document)
            ps.RaiseDocumentChanged()
        End Sub
        Friend Function PageSizeF() As SizeF
            Dim w = PageWidth, h = PageHeight
            If Landscape AndAlso w < h Then
                Dim t = w : w = h : h = t
            End If
            Return New SizeF(w, h)
        End Function

        ' ---- preview / print / export ----
        Public Sub ShowPreview()
            CreateDocument()
            PrintingSystem.ShowPreview()
        End Sub
        Public Sub ShowPreviewDialog()
            CreateDocument()
            PrintingSystem.ShowPreviewDialog()
        End Sub
        ''' <summary>
        ''' ShowRibbonPreview shows the same plain preview as ShowPreview in this stub, where
        ''' DevExpress opens a preview window with a ribbon toolbar.
        ''' </summary>
        Public Sub ShowRibbonPreview()
            ShowPreview()
        End Sub
        ''' <summary>
        ''' ShowRibbonPreviewDialog shows the same preview dialog as ShowPreviewDialog here, without
        ''' the ribbon toolbar that DevExpress gives this window.
        ''' </summary>
        Public Sub ShowRibbonPreviewDialog()
            ShowPreviewDialog()
        End Sub
        Public Sub Print(Optional printerName As String = "")
            If PrintingSystem.Document.PageCount = 0 Then CreateDocument()
            PrintingSystem.Print(If(String.IsNullOrEmpty(printerName), Me.PrinterName, printerName))
        End Sub
        Public Function PrintDialog() As DialogResultWrapper
            If PrintingSystem.Document.PageCount = 0 Then CreateDocument()
            Return New DialogResultWrapper(PrintingSystem.PrintDlg())
        End Function
        Private Sub EnsureBuilt()
            If PrintingSystem.Document.PageCount = 0 Then CreateDocument()
        End Sub
        Public Sub ExportToPdf(path As String)
            EnsureBuilt() : PrintingSystem.ExportToPdf(path)
        End Sub
        Public Sub ExportToPdf(stream As Stream)
            EnsureBuilt() : PrintingSystem.ExportToPdf(stream)
        End Sub
        Public Sub ExportToPdf(path As String, options As PdfExportOptions)
            EnsureBuilt() : PrintingSystem.ExportToPdf(path, options)
        End Sub
        Public Sub ExportToXls(path As String)
            EnsureBuilt() : PrintingSystem.ExportToXls(path)
        End Sub
        Public Sub ExportToXlsx(path As String)
            EnsureBuilt() : PrintingSystem.ExportToXlsx(path)
        End Sub
        Public Sub ExportToCsv(path As String)
            EnsureBuilt() : PrintingSystem.ExportToCsv(path)
        End Sub
        Public Sub ExportToText(path As String)
            EnsureBuilt() : PrintingSystem.ExportToText(path)
        End Sub
        Public Sub ExportToRtf(path As String)
            EnsureBuilt() : PrintingSystem.ExportToRtf(path)
        End Sub
        Public Sub ExportToDocx(path As String)
            EnsureBuilt() : PrintingSystem.ExportToDocx(path)
        End Sub
        Public Sub ExportToHtml(path As String)
            EnsureBuilt() : PrintingSystem.ExportToHtml(path)
        End Sub
        Public Sub ExportToMht(path As String)
            EnsureBuilt() : PrintingSystem.ExportToMht(path)
        End Sub
        Public Sub ExportToImage(path As String)
            EnsureBuilt() : PrintingSystem.ExportToImage(path)
        End Sub
        Public Sub ExportToImage(path As String, format As Imaging.ImageFormat)
            EnsureBuilt() : PrintingSystem.ExportToImage(path, format)
        End Sub

        ' ---- layout files ----
        Public Sub SaveLayout(path As String)
            ReportLayoutSerializer.Save(Me, path)
        End Sub
        Public Sub SaveLayout(stream As Stream)
            ReportLayoutSerializer.Save(Me, stream)
        End Sub
        Public Sub SaveLayoutToXml(path As String)
            SaveLayout(path)
        End Sub
        ''' <summary>Loads a layout saved by SaveLayout; a file in another format leaves the designed layout as it is.</summary>
        Public Sub LoadLayout(path As String)
            If Not File.Exists(path) Then Throw New FileNotFoundException("Report layout not found.", path)
            Using fs = File.OpenRead(path)
                ReportLayoutSerializer.Load(Me, fs)
            End Using
        End Sub
        Public Sub LoadLayout(stream As Stream)
            ReportLayoutSerializer.Load(Me, stream)
        End Sub
        Public Sub LoadLayoutFromXml(path As String)
            LoadLayout(path)
        End Sub
        Public Shared Function FromFile(path As String, loadState As Boolean) As XtraReport
            Dim r As New XtraReport()
            r.LoadLayout(path)
            Return r
        End Function

        ''' <summary>All controls of the report (bands, their controls, table rows and cells).</summary>
        Public Function AllControls(Of T As XRControl)() As List(Of T)
            Dim list As New List(Of T)
            Dim walk As Action(Of XRControl) = Nothing
            walk = Sub(c As XRControl)
                       If TypeOf c Is T Then list.Add(DirectCast(c, T))
                       For Each ch In c.Controls
                           walk(ch)
                       Next
                       Dim tb = TryCast(c, XRTable)
                       If tb IsNot Nothing Then
                           For Each r In tb.Rows
                               walk(r)
                           Next
                       End If
                       Dim tr = TryCast(c, XRTableRow)
                       If tr IsNot Nothing Then
                           For Each cell In tr.Cells
                               walk(cell)
                           Next
                       End If
                   End Sub
            For Each b In Bands
                walk(b)
            Next
            Return list
        End Function
        Public Function FindControl(name As String, ignoreCase As Boolean) As XRControl
            Return AllControls(Of XRControl)().FirstOrDefault(Function(c) String.Equals(c.Name, name, If(ignoreCase, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)))
        End Function
    End Class

    ''' <summary>The answer of a print dialog; compares with Windows.Forms.DialogResult and Boolean? as callers do.</summary>
    Public Class DialogResultWrapper
        Public ReadOnly Property Result As Windows.Forms.DialogResult
        Public Sub New(r As Windows.Forms.DialogResult)
            Result = r
        End Sub
        Public Shared Widening Operator CType(w As DialogResultWrapper) As Windows.Forms.DialogResult
            Return w.Result
        End Operator
        Public Shared Widening Operator CType(w As DialogResultWrapper) As Boolean?
            Return w.Result = Windows.Forms.DialogResult.OK
        End Operator
        Public Shared Widening Operator CType(w As DialogResultWrapper) As Boolean
            Return w.Result = Windows.Forms.DialogResult.OK
        End Operator
    End Class

    ''' <summary>Prints or previews one report.</summary>
    Public Class ReportPrintTool
        Implements IDisposable
        Public ReadOnly Property Report As XtraReport
        Public Property PrinterSettings As New PrinterSettings()
        Public Property AutoShowParametersPanel As Boolean
        Public Sub New(report As XtraReport)
            Me.Report = report
        End Sub
        Public ReadOnly Property PrintingSystem As PrintingSystem
            Get
                Return Report.PrintingSystem
            End Get
        End Property
        Private Sub ApplySettings()
            If Report.PrintingSystem.Document.PageCount = 0 Then Report.CreateDocument()
            RemoveHandler Report.PrintingSystem.StartPrint, AddressOf OnStartPrint
            AddHandler Report.PrintingSystem.StartPrint, AddressOf OnStartPrint
        End Sub
        Private Sub OnStartPrint(sender As Object, e As PrintDocumentEventArgs)
            RemoveHandler Report.PrintingSystem.StartPrint, AddressOf OnStartPrint
            ' only a copy count set on the tool is passed on (a StartPrint handler of the caller may set its own)
            If PrinterSettings.Copies > 1 Then e.PrintDocument.PrinterSettings.Copies = PrinterSettings.Copies
            If PrinterSettings.PrinterName <> New PrinterSettings().PrinterName Then e.PrintDocument.PrinterSettings.PrinterName = PrinterSettings.PrinterName
        End Sub
        Public Sub Print(Optional printerName As String = "")
            ApplySettings()
            Report.PrintingSystem.Print(If(String.IsNullOrEmpty(printerName), Report.PrinterName, printerName))
        End Sub
        Public Function PrintDialog() As DialogResultWrapper
            ApplySettings()
            Return New DialogResultWrapper(Report.PrintingSystem.PrintDlg())
        End Function
        Public Sub ShowPreview()
            Report.ShowPreview()
        End Sub
        Public Sub ShowPreviewDialog()
            Report.ShowPreviewDialog()
        End Sub
        ''' <summary>
        ''' Both ribbon calls of the tool open the plain preview here, unlike DevExpress, whose
        ''' ribbon previews carry a ribbon toolbar.
        ''' </summary>
        Public Sub ShowRibbonPreview()
            Report.ShowPreview()
        End Sub
        Public Sub ShowRibbonPreviewDialog()
            Report.ShowPreviewDialog()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    <System.Runtime.CompilerServices.Extension>
    Public Module XtraReportPreviewExtensions
        <System.Runtime.CompilerServices.Extension>
        Public Sub Print(report As XtraReport, Optional printerName As String = "")
            report.Print(printerName)
        End Sub
        <System.Runtime.CompilerServices.Extension>
        Public Function PrintDialog(report As XtraReport) As DialogResultWrapper
            Return report.PrintDialog()
        End Function
        <System.Runtime.CompilerServices.Extension>
        Public Sub ShowPreview(report As XtraReport)
            report.ShowPreview()
        End Sub
        <System.Runtime.CompilerServices.Extension>
        Public Sub ShowPreviewDialog(report As XtraReport)
            report.ShowPreviewDialog()
        End Sub
    End Module

    <System.Runtime.CompilerServices.Extension>
    Public Module XtraReportDesignerExtensions
        ''' <summary>Opens the plain layout window (controls of each band, their properties, Save).</summary>
        <System.Runtime.CompilerServices.Extension>
        Public Sub ShowDesignerDialog(report As XtraReport)
            Using f As New ReportDesignerWindow(report)
                f.ShowDialog()
            End Using
        End Sub
        <System.Runtime.CompilerServices.Extension>
        Public Sub ShowDesigner(report As XtraReport)
            Dim f As New ReportDesignerWindow(report)
            f.Show()
        End Sub
        ''' <summary>
        ''' Both ribbon designer calls open the same plain layout window as ShowDesignerDialog and
        ''' ShowDesigner in this stub, where DevExpress opens its ribbon-styled report designer.
        ''' </summary>
        <System.Runtime.CompilerServices.Extension>
        Public Sub ShowRibbonDesignerDialog(report As XtraReport)
            ShowDesignerDialog(report)
        End Sub
        <System.Runtime.CompilerServices.Extension>
        Public Sub ShowRibbonDesigner(report As XtraReport)
            ShowDesigner(report)
        End Sub
    End Module

    ''' <summary>The stand-in for the report designer: a tree of bands and controls, a property grid, and Save.</summary>
    Public Class ReportDesignerWindow
        Inherits Windows.Forms.Form
        Private ReadOnly _report As XtraReport
        Public Sub New(report As XtraReport)
            _report = report
            Text = "Report layout - " & If(report.DisplayName <> "", report.DisplayName, report.Name)
            Size = New Size(800, 600)
            StartPosition = Windows.Forms.FormStartPosition.CenterScreen
            Dim tree As New Windows.Forms.TreeView() With {.Dock = Windows.Forms.DockStyle.Left, .Width = 300}
            Dim grid As New Windows.Forms.PropertyGrid() With {.Dock = Windows.Forms.DockStyle.Fill}
            Dim ts As New Windows.Forms.ToolStrip()
            ts.Items.Add(New Windows.Forms.ToolStripButton("Save layout...", Nothing, Sub(s, e)
                                                                                         Using dlg As New Windows.Forms.SaveFileDialog() With {.Filter = "Report layouts|*.repx|All files|*.*"}
                                                                                             If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then _report.SaveLayout(dlg.FileName)
                                                                                         End Using
                                                                                     End Sub))
            ts.Items.Add(New Windows.Forms.ToolStripButton("Preview", Nothing, Sub(s, e) _report.ShowPreviewDialog()))
            Dim add As Action(Of Windows.Forms.TreeNodeCollection, XRControl) = Nothing
            add = Sub(nodes As Windows.Forms.TreeNodeCollection, c As XRControl)
                      Dim n = nodes.Add(c.Name & " (" & c.GetType().Name & ")" & If(c.Text <> "", ": " & c.Text, ""))
                      n.Tag = c
                      For Each ch In c.Controls
                          add(n.Nodes, ch)
                      Next
                      If TypeOf c Is XRTable Then
                          For Each r In DirectCast(c, XRTable).Rows
                              add(n.Nodes, r)
                          Next
                      End If
                      If TypeOf c Is XRTableRow Then
                          For Each cell In DirectCast(c, XRTableRow).Cells
                              add(n.Nodes, cell)
                          Next
                      End If
                  End Sub
            For Each b In report.Bands
                add(tree.Nodes, b)
            Next
            tree.ExpandAll()
            AddHandler tree.AfterSelect, Sub(s, e) grid.SelectedObject = e.Node.Tag
            Controls.Add(grid)
            Controls.Add(tree)
            Controls.Add(ts)
        End Sub
    End Class

End Namespace
