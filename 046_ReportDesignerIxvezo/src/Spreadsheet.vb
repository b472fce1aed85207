' Lays out a report in a FarPoint Spread grid. Callers declare columns with AddColumn, then for
' each record call InsertRow followed by Fields calls that address cells by column name; AutoWord
' adds full-width banner rows, and ShowReport displays the form. nTotCol and nRowIndex are shared
' by these calls: Fields always writes into the row most recently added by InsertRow or AutoWord.
' The toolbar buttons either print sheet 0 with a preview or export it to a PDF in My Documents.
Imports FarPoint.Win.Spread
Imports MIVOTOR


Public Class Spreadsheet
    Enum SummaryOption
        NOCALCULATION
        SUM
        COUNT
        AVG
    End Enum
    ''' <summary>
    ''' Count of columns added so far. It is also the insertion index for the next AddColumn and the
    ''' upper bound of the ColIndex search.
    ''' </summary>
    Dim nTotCol As Integer
    ''' <summary>
    ''' Collects the names passed to HideColumn. The constructor empties it.
    ''' </summary>
    Dim aHideColumn As New ArrayList ' yg akan di sembunyikan ddlu

    Public cRptCaption As String
    Public cRptCaption2 As String = ""

    Private Sub Spreadsheet_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The title is the captions joined, then the company name in brackets, e.g. "Sales" plus
        ' "" and company X gives "Sales [ X ]". cRptCaption must be set before the form is shown.
        Me.Text = (cRptCaption & cRptCaption2 & " [ ") + MIVOTOR.Class1.oCompany.fields("CompanyName") + " ]"
    End Sub

    Public Sub New()
        InitializeComponent()

        nTotCol = 0
        aHideColumn.Clear()

        FpSpread1.Font = New Font("Courier New", 10.0!, FontStyle.Regular, GraphicsUnit.Point)
        FpSpread1.ActiveSheet.RowHeaderVisible = False
        ' Places the grid directly under TableLayoutPanel1 and gives it the form height minus the
        ' panel.
        FpSpread1.Height = Me.Height - TableLayoutPanel1.Height
        FpSpread1.Top = TableLayoutPanel1.Height + TableLayoutPanel1.Top

    End Sub

    ''' <summary>
    ''' Appends one column at index nTotCol and stores cColName in the header Tag so that ColIndex
    ''' can find it later. Width is in character units times 10, so nWidth 8 gives 80. Type "D"
    ''' forces 12, giving 120. Only type "N" right-aligns the header, and a width of 0 keeps the
    ''' default.
    ''' </summary>
    Public Sub AddColumn(ByVal cColName As String, ByVal cCaption As String, ByVal xDataType As String,
                         Optional nWidth As Integer = 0, Optional ByVal cFormat As String = "", Optional ByVal IsVisible As Boolean = True)
        'xDataType = C Character, N Number, D = Date


        If xDataType = "D" Then nWidth = 12

        FpSpread1.ActiveSheet.AddColumns(nTotCol, 1)
        FpSpread1.ActiveSheet.ColumnHeader.Columns(nTotCol).Label = cCaption
        FpSpread1.ActiveSheet.ColumnHeader.Columns(nTotCol).Tag = cColName
        If xDataType = "N" Then
            FpSpread1.ActiveSheet.ColumnHeader.Columns(nTotCol).HorizontalAlignment = CellHorizontalAlignment.Right
        End If
        FpSpread1.ActiveSheet.ColumnHeader.Columns(nTotCol).Visible = IsVisible
        If nWidth > 0 Then FpSpread1.ActiveSheet.ColumnHeader.Columns(nTotCol).Width = nWidth * 10
        nTotCol += 1
    End Sub

    Public Sub HideColumn(ByVal cColName As String)
        aHideColumn.Add(cColName)


    End Sub

    Public Sub ShowReport()
        ' Stretches the grid to the full form height, replacing the below-panel height set in the
        ' constructor until the next Resize.
        Me.FpSpread1.Height = Me.Height
        Me.Show()
    End Sub

    Public Sub UpdateRow()

    End Sub

    ''' <summary>
    ''' Starts at -1 so that the first InsertRow or AutoWord creates row 0. Each of those calls
    ''' advances it by one.
    ''' </summary>
    Public nRowIndex As Integer = -1
    Public Function InsertRow() As Integer
        nRowIndex += 1
        FpSpread1.ActiveSheet.Rows.Add(nRowIndex, 1)
        Return nRowIndex
    End Function

    ''' <summary>
    ''' Writes into the current row. Date values become dd/MM/yyyy text, and every other value is
    ''' written through ToString.
    ''' </summary>
    Public Sub Fields(ByVal cColName As String, ByVal xValue As Object, Optional lBold As Boolean = False)
        If TypeName(xValue) = "Date" Then
            FpSpread1.ActiveSheet.Cells(nRowIndex, ColIndex(cColName)).Text = Format(CDate(xValue), "dd/MM/yyyy")
        Else

            FpSpread1.ActiveSheet.Cells(nRowIndex, ColIndex(cColName)).Text = xValue.ToString()
        End If

    End Sub

    ''' <summary>
    ''' Scans the first nTotCol header Tags for an exact match, e.g. Tags "ID" and "NAME" give 1 for
    ''' "NAME". If no Tag matches, it falls back to Spread's own lookup of a column by that name.
    ''' </summary>
    Private Function ColIndex(ByVal cColName As String) As Integer
        For i As Integer = 0 To nTotCol - 1
            If CStr(FpSpread1.ActiveSheet.ColumnHeader.Columns(i).Tag) = cColName Then Return i
        Next
        Return FpSpread1.ActiveSheet.Columns(cColName).Index
    End Function

    Public Sub AutoLineFill(Optional ByVal cPrintChar As String = "-")

    End Sub

    Public Function InsertFooterRow() As Boolean

    End Function
    ''' <summary>
    ''' Adds a row after the current one and puts the text in column 0 as bold navy Verdana on pale
    ''' blue. It then spans the cell across ColumnCount as it stands at this call, so columns added
    ''' later are not covered.
    ''' </summary>
    Public Sub AutoWord(ByVal cString As String)
        nRowIndex += 1
        FpSpread1.ActiveSheet.Rows.Add(nRowIndex, 1)
        FpSpread1.ActiveSheet.Cells(nRowIndex, 0).Text = cString
        FpSpread1.ActiveSheet.Cells(nRowIndex, 0).ForeColor = Color.Navy
        FpSpread1.ActiveSheet.Cells(nRowIndex, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        FpSpread1.ActiveSheet.Cells(nRowIndex, 0).Font = New Font("Verdana", 10.0!, FontStyle.Bold, GraphicsUnit.Point)
        FpSpread1.ActiveSheet.AddSpanCell(nRowIndex, 0, 1, FpSpread1.ActiveSheet.ColumnCount)

    End Sub

    Public Sub GroupText(ByVal cField As String)

    End Sub

    Public Sub SearchText(ByVal cString As String)

    End Sub


    Private Sub oPrint_Click(sender As Object, e As EventArgs) Handles oRptPrint.Click
        PrintToolStripButton_Click(sender, e)
    End Sub

    Private Sub PrintToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Prints with the printer dialog and a preview. Assigning this PrintInfo to sheet 0
        ' replaces any PDF settings left there by an export.
        Dim pInfo As New PrintInfo()
        pInfo.ShowPrintDialog = True
        pInfo.AbortMessage = "Do you want to cancel the printing?"
        pInfo.Preview = True

        Me.FpSpread1.Sheets(0).PrintInfo = pInfo
        Me.FpSpread1.PrintSheet(0)
    End Sub


    Private Sub oExport_Click(sender As Object, e As EventArgs) Handles oExport.Click
        Dim pInfo As New PrintInfo()
        pInfo.PrintToPdf = True
        ' The name carries a timestamp down to the second (Report_yyyyMMdd_HHmmss.pdf), so two
        ' exports within the same second target the same file.
        pInfo.PdfFileName = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Report_" & Now.ToString("yyyyMMdd_HHmmss") & ".pdf")

        Me.FpSpread1.Sheets(0).PrintInfo = pInfo
        Me.FpSpread1.PrintSheet(0)
    End Sub

    Private Sub Spreadsheet_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Keeps the grid below the panel height-wise and as wide as the form.
        FpSpread1.Height = Me.Height - TableLayoutPanel1.Height
        FpSpread1.Width = Me.Width
    End Sub
End Class
