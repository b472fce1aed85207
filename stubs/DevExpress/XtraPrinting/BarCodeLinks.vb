' Stand-in for DevExpress (DevExpress.XtraPrinting.BarCode, DevExpress.XtraPrintingLinks): bar code symbology
' settings (stored for the control that draws them) and a printable link that lays a grid's rows out on pages.
Imports System.ComponentModel

Namespace DevExpress.XtraPrinting.BarCode

    Public Enum QRCodeVersion
        AutoVersion = 0
        Version1 = 1
        Version2 = 2
        Version3 = 3
        Version4 = 4
        Version5 = 5
        Version10 = 10
        Version20 = 20
        Version40 = 40
    End Enum

    Public Enum QRCodeCompactionMode
        AlphaNumeric = 0
        [Byte] = 1
        Numeric = 2
    End Enum

    Public Enum QRCodeErrorCorrectionLevel
        L = 0
        M = 1
        Q = 2
        H = 3
    End Enum

    Public Enum Code128Charset
        CharsetAuto = 0
        CharsetA = 1
        CharsetB = 2
        CharsetC = 3
    End Enum

    Public Class BarCodeGeneratorBase
        Public Property CalcCheckSum As Boolean = True
    End Class

    Public Class Code128Generator
        Inherits BarCodeGeneratorBase
        Public Property CharacterSet As Code128Charset
    End Class

    Public Class QRCodeGenerator
        Inherits BarCodeGeneratorBase
        Public Property Version As QRCodeVersion
        Public Property CompactionMode As QRCodeCompactionMode = QRCodeCompactionMode.AlphaNumeric
        Public Property ErrorCorrectionLevel As QRCodeErrorCorrectionLevel = QRCodeErrorCorrectionLevel.M
    End Class

End Namespace

Namespace DevExpress.XtraPrintingLinks

    ''' <summary>Prints a component (a grid): its visible columns and rows as a table.</summary>
    Public Class PrintableComponentLink
        Inherits Component
        Public Property Component As Object
        Public Property PrintingSystem As XtraPrinting.PrintingSystem
        Public Property Landscape As Boolean
        Public Property PaperKind As System.Drawing.Printing.PaperKind
        Public Property Margins As New System.Drawing.Printing.Margins(50, 50, 50, 50)
        Public Sub New()
        End Sub
        Public Sub New(ps As XtraPrinting.PrintingSystem)
            PrintingSystem = ps
        End Sub
        Public Sub CreateDocument()
            If PrintingSystem Is Nothing Then PrintingSystem = New XtraPrinting.PrintingSystem()
            PrintingSystem.Document.Clear()
            ' Only a GridControl whose MainView is a ColumnView gets content: one row of column
            ' captions, then each row's display text in visible-column order. Any other component
            ' leaves the document empty, whereas the library's link prints the components it
            ' supports with their own layout and appearance.
            Dim grid = TryCast(Component, XtraGrid.GridControl)
            Dim v = If(grid Is Nothing, Nothing, TryCast(grid.MainView, XtraGrid.Views.Base.ColumnView))
            If v IsNot Nothing Then
                Dim cols = v.VisibleColumnsOrdered()
                Dim lines As New List(Of String())
                lines.Add(cols.Select(Function(c) c.GetCaption()).ToArray())
                For h = 0 To v.RowCount - 1
                    Dim hh = h
                    lines.Add(cols.Select(Function(c) v.GetRowCellDisplayText(hh, c)).ToArray())
                Next
                PrintingSystem.Document.AddTable(lines)
            End If
            PrintingSystem.RaiseDocumentChanged()
        End Sub
        Public Sub CreateDocument(ps As XtraPrinting.PrintingSystem)
            PrintingSystem = ps
            CreateDocument()
        End Sub
        Public Sub ShowPreview()
            CreateDocument()
            PrintingSystem.ShowPreview()
        End Sub
        Public Sub ShowPreviewDialog()
            CreateDocument()
            PrintingSystem.ShowPreviewDialog()
        End Sub
        Public Sub Print(Optional printerName As String = "")
            CreateDocument()
            PrintingSystem.Print(printerName)
        End Sub
    End Class

End Namespace
