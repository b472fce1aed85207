' Fills the design grid from one of two queries and starts label generation from the rows ticked
' in it. LoadCatalogueDesigngs and LoadDesigns both rebind grdDesgn to a new DataTable, rebuild
' gvDesgn's columns, then hide the id columns and caption CAT. Both queries return the same column
' names, so the grid handles either result the same way. The ShowingEditor handler makes every
' column except SEL read-only, so the SEL tick is the only user input, which the label button
' passes to SaveBarCodes before previewing.
Imports GARRETRA.Core
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Partial Public Class xtraGenBarcd
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Lists the designs linked to a catalogue through catlogtrans, with their quality name and
    ''' rates. Val(0) is 0, so the WHERE clause matches only the catalogue whose TrnasID is 0.
    ''' </summary>
    Private Sub LoadCatalogueDesigngs()
        Dim dt As New DataTable
        Dim sqlstr As String = ""
        Dim CtlIDX As Integer = 0
        Try
            sqlstr = "SELECT" &
                    " catlog.SEL," &
                    "catlog.TrnasID AS CATID," &
                   "catlog.CAT," &
                        "designmaster.TrnasID AS DESGID," &
                        "designmaster.DESIGN AS DESG," &
                        "itemmaster.`ITEMNAME` AS QUALITY," &
                        "designmaster.COSTRATE," &
                        "designmaster.RATE" &
                        " FROM catlog" &
                        " INNER JOIN catlogtrans" &
                        " ON (catlog.TrnasID = catlogtrans.CATID)" &
                        " INNER JOIN designmaster" &
                        " ON (catlogtrans.DISGID = designmaster.TRNASID)" &
                        " INNER JOIN `itemmaster` ON (itemmaster.`TRNASID` = designmaster.`QUALITYID`)" &
                        " WHERE" &
                        " (catlog.TrnasID =" & Val(0) & ");"
            dt = _Services.ExecuteQuery(sqlstr, _CONN).Tables(0)
            With grdDesgn
                .DataSource = Nothing ' Refresh the Grid
                .BeginUpdate()
                .DataSource = dt
                .EndUpdate()
                .RefreshDataSource()
            End With
            ' PopulateColumns rebuilds the view's columns from the new table, so the hide and
            ' caption settings below must run after it and are redone on every load.
            gvDesgn.PopulateColumns()
            gvDesgn.RefreshData()
            ' When the query returns no rows, the columns keep their field names as captions and
            ' all stay visible, including the ids.
            If dt.Rows.Count > 0 Then
                For Each col As DataColumn In dt.Columns
                    Select Case col.ColumnName.ToUpper
                        Case "CATID", "DESGID"
                            gvDesgn.Columns(col.ColumnName).Visible = False
                        Case "CAT"
                            gvDesgn.Columns(col.ColumnName).Caption = "CATALOGUE"
                    End Select
                Next
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadCatalogueDesigngs]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Sub

    Private Sub gvDesgn_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles gvDesgn.ShowingEditor
        Dim gvGrid As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        ' Cancelling here stops a cell editor from opening in any column other than SEL.
        If gvGrid.FocusedColumn.FieldName.ToUpper <> "SEL" Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Lists every design with its quality, sorted by design name. space(1) fills CAT with one
    ''' blank so this result has the same columns as the catalogue query.
    ''' </summary>
    Private Sub LoadDesigns()
        Dim dt As New DataTable
        Dim sqlstr As String = ""
        Dim CtlIDX As Integer = 0
        Try
            sqlstr = "select" &
                     " designmaster.sel," &
                     "space(1) as cat," &
                     "designmaster.trnasid as desgid," &
                     "designmaster.design as desg," &
                     "itemmaster.`itemname` as quality," &
                     "designmaster.costrate," &
                    "designmaster.rate" &
                       " from designmaster inner join `itemmaster`" &
                        " on (itemmaster.`trnasid` = designmaster.`qualityid`)" &
                        " order by desg;"
            dt = _Services.ExecuteQuery(sqlstr, _CONN).Tables(0)
            With grdDesgn
                .DataSource = Nothing ' Refresh the Grid
                .BeginUpdate()
                .DataSource = dt
                .EndUpdate()
                .RefreshDataSource()
            End With
            gvDesgn.PopulateColumns()
            gvDesgn.RefreshData()
            If dt.Rows.Count > 0 Then
                For Each col As DataColumn In dt.Columns
                    Select Case col.ColumnName.ToUpper
                        ' This result has no CATID column, so only DESGID needs hiding.
                        Case "DESGID"
                            gvDesgn.Columns(col.ColumnName).Visible = False
                        Case "CAT"
                            gvDesgn.Columns(col.ColumnName).Caption = "CATALOGUE"
                    End Select
                Next
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadDesigns]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Sub

    Private Sub BTN_LABEL_Click(sender As System.Object, e As System.EventArgs) Handles BTN_LABEL.Click
        Dim isSelected As Boolean = False
        ' Nothing is shown when SaveBarCodes returns False. When it returns True and isSelected is
        ' still False after the call, no row was ticked; only otherwise is the preview built.
        If SaveBarCodes(isSelected, True) Then
            If isSelected = False Then
                XtraMessageBox.Show("There is no Product selected to generate Label.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                GeneratePreview()
            End If
        End If

    End Sub

End Class
