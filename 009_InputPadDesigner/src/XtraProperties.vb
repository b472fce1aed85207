''' <summary>
''' A modal dialog that lists the rows of ProPageMeta's data source as editable properties in a grid
''' and reports whether they were saved. LoadMe stores the metadata, fills the grid through
''' InitilizeGrd, then blocks in ShowDialog until the form closes. The OK button sets the returned
''' flag from SaveProperties, while the Close button clears it. Row changes refresh the heading and
''' help labels from the name and hidden comment columns. Escape and Ctrl+S trigger Close and OK,
''' and the form disposes itself once closed.
''' </summary>
Public Class XtraProperties
    ''' <summary>
    ''' Value returned by LoadMe; it is true only when OK was pressed and SaveProperties returned
    ''' true.
    ''' </summary>
    Dim bPROPERTIES_CHANGED As Boolean
    Private ppMeta As ProPageMeta
    Private Service As RaldaDor.Services.Fetch

    Public Sub New()
        InitializeComponent()
        Service = New RaldaDor.Services.Fetch("defaultsas")
        Me.bPROPERTIES_CHANGED = False
    End Sub
    Public Function LoadMe(ByVal mdiparent As Form, ByVal pEPTName As String, ByVal ppMetaData As ProPageMeta) As Boolean
        'Load important propeties and controls
        Me.Text = pEPTName & " - PROPERTIES"
        ppMeta = ppMetaData
        InitilizeGrd()
        ' ShowDialog does not return until the form closes, so the flag read next already holds
        ' the OK or Close outcome.
        Me.ShowDialog(mdiparent)
        Return bPROPERTIES_CHANGED
    End Function

    Private Sub InitilizeGrd()
        Dim i As Integer = 0
        Dim ComboData() As String
        Dim strItems As String = ""
        Dim crg As C1.Win.C1FlexGrid.CellRange
        Try
            With flx_pp
                Service.SetFlexGridAppearance(Me)
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                'set row and col count
                .Rows.Count = ppMeta.GetEPTDataSource.Rows.Count
                .Cols.count = 5 'PROJECTNAME, VER 1.3.9.1
                .Cols.Fixed = 1
                .Cols(0).StyleFixedNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                'set header
                .Cols(0).Name = "pName"
                .Cols(1).Name = "pValue"
                .Cols(2).Name = "pComment"
                .Cols(3).Name = "pField" 'PROJECTNAME, VER 1.3.9.1
                .Cols(4).Name = "drpItems" 'PROJECTNAME, VER 1.3.9.1

                .Cols("pName").Width = 220
                .Cols("pValue").Width = 190
                .Cols("pComment").Visible = False
                .Cols("pField").visible = False 'PROJECTNAME, VER 1.3.9.1
                .Cols("drpItems").visible = False 'PROJECTNAME, VER 1.3.9.1

                'set data rows
                For Each datacol As DataColumn In ppMeta.GetEPTDataSource.Columns
                    i = 0
                    For Each rs As DataRow In ppMeta.GetEPTDataSource.Rows
                        If (datacol.ColumnName.Trim.ToUpper = "drpItems".ToUpper) Then
                            'for drop down properties 
                            strItems = ""
                            ' Only this row separates its options with "|"; the others use "+".
                            ' Each option is trimmed, upper-cased and joined with "|", and Mid
                            ' drops the trailing "|". For example, "yes + no" becomes "YES|NO",
                            ' and an empty value gives an empty list.
                            If rs("pname") = "Sub List Detail Style" Then
                                ComboData = rs(datacol).ToString.Split("|")
                            Else
                                ComboData = rs(datacol).ToString.Split("+")
                            End If
                            For iCnt As Integer = 0 To ComboData.Length - 1
                                strItems = strItems & ComboData(iCnt).Trim.ToUpper
                                strItems = strItems & "|"
                            Next iCnt
                            ' The list is attached to the pValue cell of the same row, making that
                            ' cell a drop-down.
                            crg = .GetCellRange(i, .Cols("pValue").Index)
                            crg.StyleNew.ComboList = Mid(strItems, 1, strItems.Length - 1)
                        ElseIf (datacol.ColumnName.Trim.ToUpper = "pValue".ToUpper) Then
                            'for Yes/No Properties
                            Select Case rs(datacol.ColumnName).ToString.Trim.ToUpper
                                Case "", "0" : .Item(i, datacol.ColumnName) = "NO"
                                Case "1" : .Item(i, datacol.ColumnName) = "YES"
                                Case Else : .Item(i, datacol.ColumnName) = rs(datacol.ColumnName)
                            End Select
                        Else
                            'for rest properties
                            .Item(i, datacol.ColumnName) = rs(datacol.ColumnName)
                        End If
                        i += 1
                    Next
                Next
                ' Fixed rows are cleared only after filling, so row 0, which holds the first
                ' property, is an editable row and not a header.
                .Rows.Fixed = 0
                lbl_Head.Text = flx_pp.GetDataDisplay(0, "pName")
                lbl_Messge.Text = flx_pp.GetDataDisplay(0, "pComment")
            End With
        Catch ex As Exception
            ' The dialog still opens after an error, showing only the cells filled so far.
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - InitilizeGrd", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            crg = Nothing
            ComboData = Nothing
        End Try
    End Sub

    Private Sub propertyPageFrm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Service = Nothing
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        bPROPERTIES_CHANGED = False
        Me.Close()
    End Sub

    Private Sub flx_pp_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_pp.AfterEdit
        ' After the last row is edited, focus moves to OK; otherwise the selection moves down one
        ' row, which refreshes the labels through AfterRowColChange.
        If e.Row = flx_pp.Rows.Count - 1 Then btn_Ok.Focus() : Exit Sub
        flx_pp.Row = e.Row + 1
    End Sub

    Private Sub flx_pp_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flx_pp.AfterRowColChange
        If e.NewRange.r1 < 0 Then Exit Sub
        ' A negative row means nothing is selected, and moving between columns of the same row
        ' leaves the labels as they are.
        If Not e.NewRange.r1 = e.OldRange.r1 Then
            lbl_Head.Text = flx_pp.GetDataDisplay(e.NewRange.r1, flx_pp.Cols("pName").Index)
            lbl_Messge.Text = flx_pp.GetDataDisplay(e.NewRange.r1, flx_pp.Cols("pComment").Index)
        End If
    End Sub

    Private Sub btn_Ok_Click(sender As Object, e As EventArgs) Handles btn_Ok.Click
        bPROPERTIES_CHANGED = ppMeta.SaveProperties(flx_pp)
        Me.Close()
    End Sub

    Private Sub XtraProperties_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape with no modifier acts as Close, and Ctrl+S acts as OK.
        If Not (e.Control) And Not (e.Shift) And Not (e.Alt) And e.KeyCode = Keys.Escape Then btn_Close.PerformClick()
        If (e.Control) And Not (e.Shift) And Not (e.Alt) And e.KeyCode = Keys.S Then btn_Ok.PerformClick()
    End Sub
End Class
