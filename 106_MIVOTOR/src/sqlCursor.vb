Imports System.Data.Common

''' <summary>
''' A read cursor over the result of one query: the rows are fetched into a table when the cursor
''' is made, and a record pointer moves over them in the cursor's order (the query's order, or
''' the column set by OrderBy). RecNo is 1-based; Eof is True past the last row and on an empty
''' result.
''' </summary>
Public Class sqlCursor

    Private ReadOnly cQuery As String
    Private ReadOnly oConnection As IDbConnection
    Private oTable As DataTable
    Private oView As DataView
    Private nPos As Integer = 0
    Private nOrderBy As Integer = 0

    Private ReadOnly aParams As Object()

    Public Sub New(ByVal strSelect As String, ByVal oConn As IDbConnection)
        Me.New(strSelect, oConn, New Object() {})
    End Sub

    ''' <summary>A cursor over a query whose values are given as parameters @p0, @p1, ...</summary>
    Public Sub New(ByVal strSelect As String, ByVal oConn As IDbConnection, ByVal ParamArray aValues As Object())
        cQuery = strSelect
        oConnection = oConn
        aParams = aValues
        Fetch()
    End Sub

    ''' <summary>Adds the values as parameters @p0, @p1, ... to a command.</summary>
    Public Shared Sub AddParameters(ByVal oCommand As IDbCommand, ByVal aValues As Object())
        If aValues Is Nothing Then Exit Sub
        For i As Integer = 0 To aValues.Length - 1
            Dim oParam As IDbDataParameter = oCommand.CreateParameter()
            oParam.ParameterName = "@p" & i
            oParam.Value = If(aValues(i), DBNull.Value)
            oCommand.Parameters.Add(oParam)
        Next
    End Sub

    Private Sub Fetch()
        Dim oNew As New DataTable("_XXXX")
        If oConnection.State <> ConnectionState.Open Then oConnection.Open()
        Using oCommand As IDbCommand = oConnection.CreateCommand()
            oCommand.CommandText = cQuery
            oCommand.CommandType = CommandType.Text
            AddParameters(oCommand, aParams)
            Using oReader As IDataReader = oCommand.ExecuteReader()
                oNew.Load(oReader)
            End Using
        End Using
        oTable = oNew
        oView = New DataView(oTable, "", "", DataViewRowState.CurrentRows)
        ApplyOrder()
    End Sub

    Private Sub ApplyOrder()
        If nOrderBy > 0 AndAlso nOrderBy <= oTable.Columns.Count Then
            oView.Sort = "[" & oTable.Columns(nOrderBy - 1).ColumnName & "]"
        Else
            oView.Sort = ""
        End If
    End Sub

    ''' <summary>Value of a column (by name or 0-based number) in the current row; DBNull when there is none.</summary>
    Default Public ReadOnly Property Item(ByVal oColumn As Object) As Object
        Get
            If nPos < 0 OrElse nPos >= oView.Count Then Return DBNull.Value
            If TypeOf oColumn Is String Then Return oView(nPos).Item(CStr(oColumn))
            Return oView(nPos).Item(CInt(oColumn))
        End Get
    End Property

    Public ReadOnly Property RecordCount() As Integer
        Get
            Return oView.Count
        End Get
    End Property

    Public ReadOnly Property Eof() As Boolean
        Get
            Return nPos >= oView.Count
        End Get
    End Property

    Public ReadOnly Property Bof() As Boolean
        Get
            Return nPos <= 0
        End Get
    End Property

    ''' <summary>Number of the current row, 1 for the first.</summary>
    Public ReadOnly Property RecNo() As Integer
        Get
            Return nPos + 1
        End Get
    End Property

    Public Sub MoveNext()
        If nPos < oView.Count Then nPos += 1
    End Sub

    Public Sub MoveFirst()
        nPos = 0
    End Sub

    Public Sub MoveLast()
        nPos = Math.Max(0, oView.Count - 1)
    End Sub

    ''' <summary>Goes to row nRecNo (1-based) in the cursor's order; a number past the end gives Eof.</summary>
    Public Sub MoveTo(ByVal nRecNo As Integer)
        nPos = Math.Max(0, Math.Min(nRecNo - 1, oView.Count))
    End Sub

    ''' <summary>Runs the query again; the pointer stays on the same row number where it still exists.</summary>
    Public Sub Refresh()
        Fetch()
        If nPos > oView.Count Then nPos = oView.Count
    End Sub

    ''' <summary>1-based column the rows are ordered by; 0 keeps the query's order. The pointer goes to the first row.</summary>
    Public Property OrderBy() As Integer
        Get
            Return nOrderBy
        End Get
        Set(ByVal value As Integer)
            nOrderBy = value
            ApplyOrder()
            nPos = 0
        End Set
    End Property

    Public ReadOnly Property ColCount() As Integer
        Get
            Return oTable.Columns.Count
        End Get
    End Property

    Public ReadOnly Property ColName(ByVal nCol As Integer) As String
        Get
            Return oTable.Columns(nCol).ColumnName
        End Get
    End Property

    ''' <summary>Full .NET type name of a column's values, e.g. "System.String".</summary>
    Public ReadOnly Property ColType(ByVal nCol As Integer) As String
        Get
            Return oTable.Columns(nCol).DataType.FullName
        End Get
    End Property

    ''' <summary>
    ''' Display width of a column in characters: the longest of its name and its values for text,
    ''' 10 for dates and 12 for numbers (or the name, if longer).
    ''' </summary>
    Public ReadOnly Property ColumnWidth(ByVal nCol As Integer) As Integer
        Get
            Dim oCol As DataColumn = oTable.Columns(nCol)
            Dim nWidth As Integer = oCol.ColumnName.Length
            If oCol.DataType Is GetType(String) Then
                For Each oRow As DataRow In oTable.Rows
                    If Not IsDBNull(oRow(nCol)) Then nWidth = Math.Max(nWidth, CStr(oRow(nCol)).Length)
                Next
            ElseIf oCol.DataType Is GetType(Date) Then
                nWidth = Math.Max(nWidth, 10)
            Else
                nWidth = Math.Max(nWidth, 12)
            End If
            Return nWidth
        End Get
    End Property

    ''' <summary>The fetched rows, in the query's order.</summary>
    Public ReadOnly Property DataTable() As DataTable
        Get
            Return oTable
        End Get
    End Property

    Public ReadOnly Property dt() As DataTable
        Get
            Return oTable
        End Get
    End Property

    ''' <summary>Releases the fetched rows; the connection stays open for its owner.</summary>
    Public Sub Close()
        oTable.Clear()
        nPos = 0
    End Sub

    ''' <summary>Value of a column in the current row, as Item.</summary>
    Public Function fields(ByVal oColumn As Object) As Object
        Return Me(oColumn)
    End Function

End Class

''' <summary>A cursor whose rows are bound to grid controls through DataTable.</summary>
Public Class BindCursor
    Inherits sqlCursor
    Public Sub New(ByVal strSelect As String, ByVal oConn As IDbConnection)
        MyBase.New(strSelect, oConn)
    End Sub
End Class
