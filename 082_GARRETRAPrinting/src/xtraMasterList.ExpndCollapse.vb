' Handles part of the master list form. Picking a column for the second filter condition rebuilds
' its operator list from the column's data type. The designer button edits the report, then
' regenerates it and reloads layouts. ExpndCollapse toggles the filter group and sets a caption
' saying what Esc will do next.
Imports DevExpress.XtraReports.UI

Partial Public Class xtraMasterList
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub cmbCondCols2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCondCols2.SelectedIndexChanged
        cmbCondType2.Properties.BeginUpdate()
        cmbCondType2.Properties.Items.Clear()
        cmbCondType2.Enabled = True
        txtCondText2.Enabled = True
        ' Only the first three characters of the type name choose the case. An empty result clears
        ' and disables both condition inputs.
        Dim pDataType As String = Mid(GetColDataType(CStr(cmbCondCols2.SelectedItem)), 1, 3)

        Select Case pDataType
            Case ""
                cmbCondType2.Text = ""
                txtCondText2.Text = ""
                cmbCondType2.Enabled = False
                txtCondText2.Enabled = False
            Case "STR"
                cmbCondType2.Properties.Items.Add("Contains")
                cmbCondType2.Properties.Items.Add("Compare")
                cmbCondType2.Properties.Items.Add("Start With")
                cmbCondType2.Properties.Items.Add("End With")
                cmbCondType2.Properties.Items.Add("Empty")
                cmbCondType2.Properties.Items.Add("Not Empty")
                ' Preselecting the first operator keeps the condition type from being blank after
                ' the list is rebuilt.
                cmbCondType2.SelectedIndex = 0
            Case "DAT"
                cmbCondType2.Properties.Items.Add("Date Compare")
                cmbCondType2.SelectedIndex = 0
            Case Else
                cmbCondType2.Properties.Items.Add("=")
                cmbCondType2.Properties.Items.Add(">")
                cmbCondType2.Properties.Items.Add(">=")
                cmbCondType2.Properties.Items.Add("<")
                cmbCondType2.Properties.Items.Add("<=")
                cmbCondType2.Properties.Items.Add("<>")
                cmbCondType2.SelectedIndex = 0
        End Select

        cmbCondType2.Properties.EndUpdate()
    End Sub

    Private Sub BarButtonItem2_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        _xtraMasterListrepo.ShowDesignerDialog()
        ' The document is recreated after the designer dialog returns, and LoadLayouts runs only
        ' after that.
        _xtraMasterListrepo.CreateDocument(True)
        LoadLayouts()
    End Sub

    Private Sub ExpndCollapse(ByVal pExpand As Boolean)
        ' True collapses the group, so the caption offers Esc to expand; False does the reverse.
        If pExpand Then
            layoutFilter.Text = "Filter [Press Esc to expand]"
            layoutFilter.Expanded = False
        Else
            layoutFilter.Text = "Filter [Press Esc to collapse]"
            layoutFilter.Expanded = True
        End If
    End Sub
End Class
