' Stand-in for DevExpress (DevExpress.XtraPivotGrid): PivotGridControl groups the rows of its DataSource
' by its row and column fields, sums its data fields per group and shows the result, with row and
' column grand totals, in a WinForms DataGridView. As a list source it gives that result table (a
' chart bound to the pivot grid draws it).
Imports System.ComponentModel
Imports System.Data
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraPivotGrid

    Public Enum PivotArea
        RowArea = 0
        ColumnArea = 1
        ''' <summary>
        ''' Fields in FilterArea take part in neither grouping nor filtering in this stub. The real
        ''' grid limits the summarised rows by the filter values of these fields.
        ''' </summary>
        FilterArea = 2
        DataArea = 3
    End Enum

    Public Class PivotGridField
        Friend Owner As PivotGridControl
        Private _area As PivotArea
        Private _areaIndex As Integer = -1
        Public Property FieldName As String = ""
        Public Property Caption As String = ""
        Public Property Width As Integer = 100
        Public ReadOnly Property CellFormat As New FormatInfo()
        Public Sub New()
        End Sub
        Public Sub New(fieldName As String, area As PivotArea)
            Me.FieldName = fieldName
            _area = area
        End Sub
        Public Property Area As PivotArea
            Get
                Return _area
            End Get
            Set(value As PivotArea)
                _area = value
                If Owner IsNot Nothing Then Owner.RefreshData()
            End Set
        End Property
        ''' <summary>The field's place among the fields of its area (-1: after those placed).</summary>
        Public Property AreaIndex As Integer
            Get
                Return _areaIndex
            End Get
            Set(value As Integer)
                _areaIndex = value
                If Owner IsNot Nothing Then Owner.RefreshData()
            End Set
        End Property
        Friend Function GetCaption() As String
            Return If(String.IsNullOrEmpty(Caption), FieldName, Caption)
        End Function
    End Class

    Public Class PivotGridFieldCollection
        Inherits System.Collections.ObjectModel.Collection(Of PivotGridField)
        Private ReadOnly _owner As PivotGridControl
        Private _lock As Integer
        Friend Sub New(owner As PivotGridControl)
            _owner = owner
        End Sub
        Public Sub AddRange(fields As PivotGridField())
            _lock += 1
            For Each f In fields
                Add(f)
            Next
            _lock -= 1
            Changed()
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As PivotGridField)
            item.Owner = _owner
            MyBase.InsertItem(index, item)
            Changed()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            Changed()
        End Sub
        Protected Overrides Sub ClearItems()
            For Each f In Me
                f.Owner = Nothing
            Next
            MyBase.ClearItems()
            Changed()
        End Sub
        Private Sub Changed()
            If _lock = 0 Then _owner.RefreshData()
        End Sub
    End Class

    Public Class PivotGridControl
        Inherits UserControl
        Implements ISupportInitialize, IListSource

        ''' <summary>
        ''' The real control draws its own nested row and column headers. This stub shows a flat
        ''' DataGridView, and each column caption joins the column-field values with " | ".
        ''' </summary>
        Private ReadOnly _view As New DataGridView()
        Private _dataSource As Object
        Private _result As New DataTable()
        Private _init As Integer
        Public ReadOnly Property Fields As PivotGridFieldCollection

        Public Sub New()
            Fields = New PivotGridFieldCollection(Me)
            _view.Dock = DockStyle.Fill
            _view.ReadOnly = True
            _view.AllowUserToAddRows = False
            _view.AllowUserToDeleteRows = False
            _view.RowHeadersVisible = False
            _view.DataSource = _result
            Controls.Add(_view)
            AddHandler _view.KeyDown, Sub(s, e) OnKeyDown(e)
        End Sub

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                RefreshData()
            End Set
        End Property

        Public ReadOnly Property IsPrintingAvailable As Boolean
            Get
                ' This is fixed to True in this stub. The real property reports whether the
                ' printing library can be used.
                Return True
            End Get
        End Property

        ''' <summary>Regroups the data source into the result table and shows it.</summary>
        Public Sub RefreshData()
            If _init > 0 Then Return
            _result = BuildResult()
            _view.DataSource = _result
            For Each c As DataGridViewColumn In _view.Columns
                c.HeaderText = Convert.ToString(_result.Columns(c.DataPropertyName).Caption)
                Dim f = TryCast(_result.Columns(c.DataPropertyName).ExtendedProperties("field"), PivotGridField)
                If f IsNot Nothing AndAlso f.Area = PivotArea.DataArea AndAlso f.CellFormat.FormatString <> "" Then
                    c.DefaultCellStyle.Format = f.CellFormat.FormatString
                    c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ElseIf f IsNot Nothing AndAlso f.Area = PivotArea.RowArea Then
                    c.Width = f.Width
                End If
            Next
        End Sub

        Private Function Ordered(area As PivotArea) As List(Of PivotGridField)
            Dim list = Fields.Where(Function(f) f.Area = area).ToList()
            Return list.Select(Function(f, i) New With {f, .k = If(f.AreaIndex < 0, Integer.MaxValue, f.AreaIndex), i}) _
                       .OrderBy(Function(x) x.k).ThenBy(Function(x) x.i).Select(Function(x) x.f).ToList()
        End Function

        Private Shared Function KeyOf(row As Object, flds As List(Of PivotGridField)) As String
            Return String.Join(" | ", flds.Select(Function(f) Convert.ToString(DataRows.GetField(row, f.FieldName))))
        End Function

        ''' <summary>
        ''' Every data field is summed, because this stub has no summary types such as count or
        ''' average, which the real grid offers. A value that does not parse as a number adds 0.
        ''' </summary>
        Private Shared Function Num(v As Object) As Decimal
            If v Is Nothing OrElse IsDBNull(v) Then Return 0
            Dim d As Decimal
            Return If(Decimal.TryParse(Convert.ToString(v), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d), d, 0)
        End Function

        ''' <summary>
        ''' One row per distinct value set of the row fields (sorted), then a Grand Total row; one
        ''' column per row field, then per distinct value set of the column fields (sorted) one column
        ''' per data field holding the sum, then a Grand Total column per data field.
        ''' </summary>
        Private Function BuildResult() As DataTable
            Dim t As New DataTable("Pivot")
            Dim rowF = Ordered(PivotArea.RowArea)
            Dim colF = Ordered(PivotArea.ColumnArea)
            Dim dataF = Ordered(PivotArea.DataArea)
            Dim rows = DataRows.Enumerate(_dataSource).ToList()
            If rowF.Count + colF.Count + dataF.Count = 0 Then Return t
            Dim rowKeys = rows.Select(Function(r) KeyOf(r, rowF)).Distinct().OrderBy(Function(k) k, StringComparer.CurrentCultureIgnoreCase).ToList()
            Dim colKeys = rows.Select(Function(r) KeyOf(r, colF)).Distinct().OrderBy(Function(k) k, StringComparer.CurrentCultureIgnoreCase).ToList()
            If colF.Count = 0 Then colKeys = New List(Of String) From {""}
            For i = 0 To rowF.Count - 1
                Dim c = t.Columns.Add("R" & i, GetType(String))
                c.Caption = rowF(i).GetCaption()
                c.ExtendedProperties("field") = rowF(i)
            Next
            Dim cellCol As New Dictionary(Of String, DataColumn)
            For ci = 0 To colKeys.Count - 1
                For di = 0 To dataF.Count - 1
                    Dim c = t.Columns.Add("C" & ci & "_" & di, GetType(Decimal))
                    c.Caption = If(colF.Count = 0, dataF(di).GetCaption(), colKeys(ci) & If(dataF.Count > 1, " | " & dataF(di).GetCaption(), ""))
                    c.ExtendedProperties("field") = dataF(di)
                    cellCol(colKeys(ci) & ChrW(0) & di) = c
                Next
            Next
            Dim totCol As New List(Of DataColumn)
            If colF.Count > 0 Then
                For di = 0 To dataF.Count - 1
                    Dim c = t.Columns.Add("T_" & di, GetType(Decimal))
                    c.Caption = "Grand Total" & If(dataF.Count > 1, " | " & dataF(di).GetCaption(), "")
                    c.ExtendedProperties("field") = dataF(di)
                    totCol.Add(c)
                Next
            End If
            Dim byKey As New Dictionary(Of String, DataRow)
            For Each k In rowKeys
                Dim r = t.NewRow()
                Dim parts = If(rowF.Count = 0, New String() {}, k.Split(New String() {" | "}, StringSplitOptions.None))
                For i = 0 To Math.Min(parts.Length, rowF.Count) - 1
                    r(i) = parts(i)
                Next
                t.Rows.Add(r)
                byKey(k) = r
            Next
            Dim grand = t.NewRow()
            If rowF.Count > 0 Then grand(0) = "Grand Total"
            For Each c As DataColumn In t.Columns
                If c.DataType Is GetType(Decimal) Then
                    For Each r As DataRow In t.Rows
                        r(c) = 0D
                    Next
                    grand(c) = 0D
                End If
            Next
            For Each src In rows
                Dim r = byKey(KeyOf(src, rowF))
                Dim ck = If(colF.Count = 0, "", KeyOf(src, colF))
                For di = 0 To dataF.Count - 1
                    Dim v = Num(DataRows.GetField(src, dataF(di).FieldName))
                    Dim c = cellCol(ck & ChrW(0) & di)
                    r(c) = CDec(r(c)) + v
                    grand(c) = CDec(grand(c)) + v
                    If totCol.Count > 0 Then
                        r(totCol(di)) = CDec(r(totCol(di))) + v
                        grand(totCol(di)) = CDec(grand(totCol(di))) + v
                    End If
                Next
            Next
            If rowF.Count > 0 AndAlso dataF.Count > 0 Then t.Rows.Add(grand)
            Return t
        End Function

        Public Sub BestFit()
            _view.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End Sub

        ''' <summary>
        ''' Previews the result table as plain rows of text cells, one header row of captions first.
        ''' It does not use the real grid's own print layout.
        ''' </summary>
        Public Sub ShowPrintPreview()
            Dim ps As New XtraPrinting.PrintingSystem()
            Dim lines As New List(Of String())
            lines.Add(_result.Columns.Cast(Of DataColumn)().Select(Function(c) c.Caption).ToArray())
            For Each r As DataRow In _result.Rows
                Dim rr = r
                lines.Add(_result.Columns.Cast(Of DataColumn)().Select(Function(c) CellText(rr, c)).ToArray())
            Next
            ps.Document.AddTable(lines)
            ps.PreviewFormEx.ShowDialog()
        End Sub

        Private Shared Function CellText(r As DataRow, c As DataColumn) As String
            Dim f = TryCast(c.ExtendedProperties("field"), PivotGridField)
            If f IsNot Nothing AndAlso f.Area = PivotArea.DataArea Then Return f.CellFormat.GetDisplayText(r(c))
            Return Convert.ToString(r(c))
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _init += 1
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _init -= 1
            If _init = 0 Then RefreshData()
        End Sub

        Public ReadOnly Property ContainsListCollection As Boolean Implements IListSource.ContainsListCollection
            Get
                Return False
            End Get
        End Property
        ''' <summary>The grouped result (row field columns, sums, grand totals) as shown.</summary>
        Public Function GetList() As IList Implements IListSource.GetList
            Return _result.DefaultView
        End Function
    End Class

End Namespace
