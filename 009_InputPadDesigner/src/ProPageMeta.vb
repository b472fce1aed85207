''' <summary>
''' Carries the entry pad's property table (pName, pValue, pComment, pField, drpItems) between
''' XtraEPTDesigner and the XtraProperties page. The page edits a copy, so the designer's table
''' changes only through the values it reads back after OK.
''' </summary>
Public Class ProPageMeta
    Private dtProperties As New DataTable

    Public WriteOnly Property SetEPTDataSource() As DataTable
        Set(ByVal value As DataTable)
            dtProperties = value.Copy
        End Set
    End Property

    Public ReadOnly Property GetEPTDataSource() As DataTable
        Get
            Return dtProperties
        End Get
    End Property

    ''' <summary>
    ''' Copies the pValue column of the property grid back into the table; grid row i shows table
    ''' row i (the grid has no fixed row). Values are stored trimmed and uppercased, as the
    ''' designer keeps them (YES/NO for the switches).
    ''' </summary>
    Public Function SaveProperties(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid) As Boolean
        Try
            For i As Integer = 0 To dtProperties.Rows.Count - 1
                dtProperties.Rows(i)("pValue") = flx.GetDataDisplay(i, "pValue").Trim.ToUpper
            Next
            dtProperties.AcceptChanges()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SaveProperties", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function
End Class
