Imports System.ComponentModel

''' <summary>
''' The entry grid of the master and report forms. Cells of the row nRowIndex are read and set by
''' column name through the one-argument default property, grid("Amount"). Columns come from
''' AddColumn (name, caption, width in tens of pixels, type "C"/"N"/"D"/"L", format...) or from
''' AddCol with an SlGridCol; a LINKLIST column gets a hidden "&lt;Field&gt;_ID" column next to it
''' for the id of the picked row. GridTotal fills the footer row with the sum, count or average of
''' each column whose footer type asks for one.
''' </summary>
Public Class SLGrid
    Inherits DataGridView

    Public Enum AllowFooter
        Yes = 1
        NO = 2
    End Enum

    Public nRowIndex As Integer = 0
    Private mFooter As AllowFooter = AllowFooter.NO
    Private oFooter As DataGridView
    Private ReadOnly aColType As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly aFooterType As New Dictionary(Of String, Class1.FooterType)(StringComparer.OrdinalIgnoreCase)

    Public Property SaveToTbl As String = ""
    Public Property SaveToFld As String = ""
    Public Property SaveLnkFld As String = ""
    Public Property SourceTbl As String = ""
    Public Property SrcLnkFld As String = ""

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal container As IContainer)
        MyClass.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

    Public Property FooterYesNo() As AllowFooter
        Get
            Return mFooter
        End Get
        Set(ByVal value As AllowFooter)
            mFooter = value
        End Set
    End Property

    Private Function FindColumn(ByVal cColumn As String) As DataGridViewColumn
        If Columns.Contains(cColumn) Then Return Columns(cColumn)
        For Each oCol As DataGridViewColumn In Columns
            If String.Compare(oCol.HeaderText, cColumn, True) = 0 Then Return oCol
        Next
        Throw New ArgumentException("Column " & cColumn & " is not in the grid")
    End Function

    ''' <summary>Cell of the row nRowIndex in the column of that name (or caption).</summary>
    Default Public Overloads Property Item(ByVal cColumn As String) As Object
        Get
            Return MyBase.Item(FindColumn(cColumn).Index, nRowIndex).Value
        End Get
        Set(ByVal value As Object)
            MyBase.Item(FindColumn(cColumn).Index, nRowIndex).Value = value
        End Set
    End Property

    ''' <summary>The cell of a row in the column of that name, the name matched without regard to case.</summary>
    Default Public Overloads ReadOnly Property Item(ByVal columnName As String, ByVal rowIndex As Integer) As DataGridViewCell
        Get
            Return MyBase.Item(FindColumn(columnName).Index, rowIndex)
        End Get
    End Property

    ''' <summary>AddRow(n) = k adds k rows at the end, above the new-row line; n is not used.</summary>
    Public WriteOnly Property AddRow(ByVal nPosition As Integer) As Integer
        Set(ByVal value As Integer)
            If value > 0 Then Rows.Add(value)
        End Set
    End Property

    ''' <summary>Removes every row (the new-row line stays) and blanks the footer.</summary>
    Public Sub ClearGrid()
        Rows.Clear()
        nRowIndex = 0
        If oFooter IsNot Nothing AndAlso oFooter.Rows.Count > 0 Then
            For Each oCell As DataGridViewCell In oFooter.Rows(0).Cells
                oCell.Value = Nothing
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds a column: cCellType "N" is a right-aligned number column, "D" a date, "L" a drop-down
    ''' whose items are the parts of cList ended by "#" ("Y#N#" gives Y and N), anything else text.
    ''' The width is in tens of pixels.
    ''' </summary>
    Public Sub AddColumn(ByVal cColumnName As String, ByVal cColHeaderTxt As String, ByVal nColWidth As Double, Optional ByVal cCellType As String = "C", Optional ByVal cFormat As String = " ", Optional ByVal lVisible As Boolean = True, Optional ByVal lReadOnly As Boolean = False, Optional ByVal cList As String = "", Optional ByVal lEditList As Boolean = False, Optional ByVal nFooter As Class1.FooterType = Class1.FooterType.NONE)
        Dim oCol As DataGridViewColumn
        cCellType = UCase(Class1.Alltrim(cCellType))
        If cCellType = "L" Then
            Dim oList As New DataGridViewComboBoxColumn
            For Each cItem As String In cList.Split("#"c)
                If cItem <> "" Then oList.Items.Add(cItem)
            Next
            oList.FlatStyle = FlatStyle.Flat
            oCol = oList
        Else
            oCol = New DataGridViewTextBoxColumn
            If Class1.Alltrim(cFormat) <> "" Then oCol.DefaultCellStyle.Format = cFormat
            If cCellType = "N" Then
                oCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                oCol.ValueType = GetType(Double)
            End If
        End If
        oCol.Name = cColumnName
        oCol.HeaderText = cColHeaderTxt
        oCol.Width = Math.Max(5, CInt(nColWidth * 10))
        oCol.Visible = lVisible
        oCol.ReadOnly = lReadOnly
        Columns.Add(oCol)
        aColType(cColumnName) = If(cCellType = "", "C", cCellType)
        aFooterType(cColumnName) = nFooter
    End Sub

    ''' <summary>
    ''' Puts an SlGridCol at position nIndex, named by its Field, captioned by HeaderCaption and
    ''' formatted by Format. A LINKLIST column is followed by its hidden "&lt;Field&gt;_ID" column.
    ''' </summary>
    Public Sub AddCol(ByVal oCol As SlGridCol, ByVal nIndex As Integer)
        If Class1.Alltrim(oCol.Field) <> "" Then oCol.Name = oCol.Field
        If Class1.Alltrim(oCol.HeaderCaption) <> "" Then oCol.HeaderText = oCol.HeaderCaption
        If Class1.Alltrim(oCol.Format) <> "" Then oCol.DefaultCellStyle.Format = oCol.Format
        If oCol.GridCellType = SlGridCol.COLTYPE.NUMERIC Then oCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        oCol.oGrid = Me
        nIndex = Math.Max(0, Math.Min(nIndex, Columns.Count))
        Columns.Insert(nIndex, oCol)
        aColType(oCol.Name) = If(oCol.GridCellType = SlGridCol.COLTYPE.NUMERIC, "N", If(oCol.GridCellType = SlGridCol.COLTYPE.DATETIME, "D", "C"))
        aFooterType(oCol.Name) = oCol.FooterTypes
        If oCol.Whn = Class1.Whn.LINKLIST AndAlso Not Columns.Contains(oCol.Name & "_ID") Then
            Dim oId As New SlGridCol
            oId.Field = oCol.Name & "_ID"
            oId.Name = oId.Field
            oId.HeaderText = oId.Field
            oId.GridCellType = SlGridCol.COLTYPE.NUMERIC
            oId.DummyCOl = "Y"
            oId.Visible = False
            oId.oGrid = Me
            Columns.Insert(nIndex + 1, oId)
            aColType(oId.Name) = "N"
        End If
    End Sub

    ''' <summary>"N" for number columns, "D" for dates, "C" for the rest.</summary>
    Public Function GetColumnDataType(ByVal cColumn As String) As String
        If aColType.ContainsKey(cColumn) Then Return aColType(cColumn)
        Dim oCol As DataGridViewColumn = FindColumn(cColumn)
        If oCol.ValueType IsNot Nothing Then
            Select Case Type.GetTypeCode(oCol.ValueType)
                Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return "N"
                Case TypeCode.DateTime
                    Return "D"
            End Select
        End If
        Return "C"
    End Function

    ''' <summary>Footer kind of a column: set by AddColumn, or by the SlGridCol itself.</summary>
    Private Function FooterOf(ByVal oCol As DataGridViewColumn) As Class1.FooterType
        If TypeOf oCol Is SlGridCol Then Return CType(oCol, SlGridCol).FooterTypes
        If aFooterType.ContainsKey(oCol.Name) Then Return aFooterType(oCol.Name)
        Return Class1.FooterType.NONE
    End Function

    ''' <summary>
    ''' Sum, count or average (by the column's footer type) of the values in a column, over the
    ''' rows holding a value; 0 for columns without a footer type.
    ''' </summary>
    Public Function ColumnTotal(ByVal nCol As Integer) As Double
        Dim nSum As Double = 0, nCount As Integer = 0
        For Each oRow As DataGridViewRow In Rows
            If oRow.IsNewRow Then Continue For
            Dim oValue As Object = oRow.Cells(nCol).Value
            If oValue Is Nothing OrElse IsDBNull(oValue) OrElse Class1.Alltrim(oValue) = "" Then Continue For
            nSum += Val(CStr(oValue))
            nCount += 1
        Next
        Select Case FooterOf(Columns(nCol))
            Case Class1.FooterType.SUM
                Return nSum
            Case Class1.FooterType.COUNT
                Return nCount
            Case Class1.FooterType.AVG
                Return If(nCount = 0, 0, nSum / nCount)
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Makes the footer row under the grid with one cell per column, for grids with FooterYesNo
    ''' Yes or with columns that have a footer type.
    ''' </summary>
    Public Sub CreateFooter()
        If oFooter Is Nothing Then
            oFooter = New DataGridView
            oFooter.AllowUserToAddRows = False
            oFooter.ColumnHeadersVisible = False
            oFooter.ReadOnly = True
            oFooter.TabStop = False
            oFooter.ScrollBars = ScrollBars.None
            oFooter.RowHeadersWidth = RowHeadersWidth
            oFooter.RowHeadersVisible = RowHeadersVisible
        End If
        oFooter.Columns.Clear()
        For Each oCol As DataGridViewColumn In Columns
            Dim nIdx As Integer = oFooter.Columns.Add(oCol.Name, "")
            oFooter.Columns(nIdx).Width = oCol.Width
            oFooter.Columns(nIdx).Visible = oCol.Visible
            oFooter.Columns(nIdx).DefaultCellStyle = oCol.DefaultCellStyle.Clone
        Next
        If oFooter.Columns.Count > 0 Then oFooter.Rows.Add()
        If Parent IsNot Nothing AndAlso Not Parent.Controls.Contains(oFooter) Then
            ' A form calls this while walking its own controls, so the footer joins them only
            ' once that walk is over.
            If Parent.IsHandleCreated Then
                Parent.BeginInvoke(New MethodInvoker(AddressOf AttachFooter))
            Else
                AttachFooter()
            End If
        End If
        oFooter.Visible = mFooter = AllowFooter.Yes OrElse Columns.Cast(Of DataGridViewColumn).Any(Function(c) FooterOf(c) <> Class1.FooterType.NONE)
    End Sub

    Private Sub AttachFooter()
        If Parent Is Nothing OrElse Parent.Controls.Contains(oFooter) Then Exit Sub
        oFooter.SetBounds(Left, Bottom, Width, oFooter.RowTemplate.Height + 3)
        oFooter.Anchor = Anchor And Not AnchorStyles.Top Or AnchorStyles.Bottom
        Parent.Controls.Add(oFooter)
    End Sub

    ''' <summary>The footer row's value under a column, after GridTotal.</summary>
    Public ReadOnly Property FooterValue(ByVal cColumn As String) As Object
        Get
            If oFooter Is Nothing OrElse oFooter.Rows.Count = 0 Then Return Nothing
            Return oFooter.Item(FindColumn(cColumn).Index, 0).Value
        End Get
    End Property

    ''' <summary>Writes each column's total into the footer row (columns without a footer type stay blank).</summary>
    Public Sub GridTotal()
        If oFooter Is Nothing OrElse oFooter.Columns.Count <> Columns.Count Then CreateFooter()
        If oFooter.Rows.Count = 0 Then Exit Sub
        For nCol As Integer = 0 To Columns.Count - 1
            If FooterOf(Columns(nCol)) = Class1.FooterType.NONE Then
                oFooter.Item(nCol, 0).Value = Nothing
            Else
                oFooter.Item(nCol, 0).Value = ColumnTotal(nCol)
            End If
        Next
    End Sub

    Protected Overrides Sub OnColumnWidthChanged(ByVal e As DataGridViewColumnEventArgs)
        MyBase.OnColumnWidthChanged(e)
        If oFooter IsNot Nothing AndAlso e.Column.Index < oFooter.Columns.Count Then oFooter.Columns(e.Column.Index).Width = e.Column.Width
    End Sub

    Protected Overrides Sub OnScroll(ByVal e As ScrollEventArgs)
        MyBase.OnScroll(e)
        If oFooter IsNot Nothing AndAlso e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then oFooter.HorizontalScrollingOffset = HorizontalScrollingOffset
    End Sub

    ''' <summary>Cell of the current row in the column of that name (as Item); the report designer reads and sets it as fields(...).</summary>
    Public Property fields(ByVal cColumn As String) As Object
        Get
            Return Me(cColumn)
        End Get
        Set(ByVal value As Object)
            Me(cColumn) = value
        End Set
    End Property
End Class
