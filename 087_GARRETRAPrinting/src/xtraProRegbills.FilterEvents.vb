' Handlers for a report form's filter panel. They read an item's opening quantity and stock
' balance across several companies, run preview, print and the report designer, and switch the
' financial-year database. They also refill the product and design-type pickers. Every query goes
' through the shared _CONN, so changing the year redirects all later loads. _reportTble supplies
' the column types that drive the condition-field operator lists.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Partial Public Class xtraProRegbills
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub SetOpeningBalnace(itmid As Integer, coid As String, ByRef Opening As Double, ByRef Balance As Double)
        Dim tbl As New DataTable
        Dim query As String = ""
        Try
            ' Both outputs are zeroed first, so a failed query or a missing row returns 0 and 0.
            Opening = 0
            Balance = 0
            Dim coParts As String() = If(coid, "").Split(","c)
            Dim coNames(coParts.Length - 1) As String
            Using cmd As New MySqlCommand()
                cmd.Connection = _CONN
                For i As Integer = 0 To coParts.Length - 1
                    coNames(i) = "@co" & i
                    cmd.Parameters.AddWithValue(coNames(i), coParts(i).Trim().Trim("'"c))
                Next
                cmd.Parameters.AddWithValue("@itmid", itmid)

                ' Grouping by itemcode gives at most one row. The balance is total purchased minus
                ' total sold quantity, and ifnull gives an opening of 0 when there is no opening
                ' row. If the item has no btrans rows for these companies, no row comes back.
                query = "select ifnull(itemopeningmst.opmeters,0) as opqty," & _
                        "(sum(btrans.pqty)-sum(btrans.sqty)) as bal from btrans left join itemopeningmst on (itemopeningmst.ItemId=btrans.itemcode) where " & _
                        " (btrans.itemcode=@itmid) and (btrans.companyid in (" & String.Join(",", coNames) & ")) group by btrans.itemcode;"
                cmd.CommandText = query

                Using da As New MySqlDataAdapter(cmd)
                    da.Fill(tbl)
                End Using
            End Using
            If tbl.Rows.Count > 0 Then
                ' Val parses the leading numeric part of the field value.
                Opening = Val(tbl.Rows(0).Item("opqty"))
                Balance = Val(tbl.Rows(0).Item("bal"))
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetOpeningBalnace]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        PrintCall()
        ' The report is produced first, then the layout control state is passed on with the chosen
        ' layout name and user.
        _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)
    End Sub

    Private Sub xtraVATFrm201_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Shortcuts act only when no modifier key is held. F5 previews, F9 closes and Escape
        ' collapses or expands the filter group.
        If e.Alt = False And e.Control = False And e.Shift = False And e.KeyCode = Keys.F5 Then
            btnPreview.PerformClick()
        End If
        If e.Alt = False And e.Control = False And e.Shift = False And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            _COMN_FUNC.ShowHideLayoutGrpHeader(loutGrpFilers, Not loutGrpFilers.Expanded)
        End If
    End Sub

    ''' <summary>
    ''' Returns the upper-case .NET type name of a report column, such as "STRING" or "DATETIME".
    ''' "NONE" (trimmed, any case) returns an empty string. An unknown column name fails inside the
    ''' Try, which shows a message and also returns empty.
    ''' </summary>
    Private Function GetColDataType(ColName As String) As String
        Dim dataType As String = ""
        Try
            If ColName.Trim.ToUpper <> "NONE" Then
                dataType = _reportTble.Columns(ColName).DataType().Name.ToUpper
            End If

        Catch ex As Exception
            dataType = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetColDataType]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dataType
    End Function

    Private Sub CMB_COND_FLDS1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_FLDS1.SelectedIndexChanged
        ' Both condition fields share the single CMB_COND_OPERATR combo. Choosing a field in
        ' either row refills the operator choices for that field's column.
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS1.SelectedItem, CMB_COND_TYPE1, CMB_COND_OPERATR, TXT_COND_TEXT1, _reportTble, False)
    End Sub

    Private Sub CMB_COND_FLDS2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_FLDS2.SelectedIndexChanged
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS2.SelectedItem, CMB_COND_TYPE2, CMB_COND_OPERATR, TXT_COND_TEXT2, _reportTble, False)
    End Sub

    Private Sub BarButtonItem3_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        Try
            ' The designer opens on the current report. After it closes, the document is
            ' regenerated, the layout list is reloaded from the report path and file, and the
            ' layout data is passed on again.
            DevExpress.XtraReports.UI.XtraReportDesignerExtensions.ShowDesignerDialog(_xtraFindItemrepo)
            _xtraFindItemrepo.CreateDocument(True)
            _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, True, False, 0, Nothing, False)
            _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)
        Catch ex As Exception
            XtraMessageBox.Show("[ERROR]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Printing is routed through the preview toolbar's own print item.
        PrintPreviewBarItem8.PerformClick()
    End Sub

    Private Sub CMB_YEAR_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_YEAR.SelectedIndexChanged
        Dim databasename As String

        Try
            ' The year's hyphens are dropped to form the database name, so "2023-24" selects
            ' garretra202324. Every later query on _CONN runs against that database.
            databasename = "garretra" & CMB_YEAR.Text.Replace("-", "")

            ' If the database cannot be selected, the catch shows a message and leaves the date
            ' fields unchanged.
            _CONN.ChangeDatabase(databasename)

            ' The period start and end are read from the newly selected year's database and
            ' written as dd/MM/yyyy into the masked date fields.
            mskfrmDt.Text = _Validator.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "").ToString("dd/MM/yyyy")
            mskTodt.Text = _Validator.GetCompanyPediodEnd(_COMPANYID, _CONN, 0, "").ToString("dd/MM/yyyy")
        Catch ex As Exception
            XtraMessageBox.Show("Couldn't change the year.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CMB_PRO_GROUP_Leave(sender As Object, e As EventArgs) Handles CMB_PRO_GROUP.Leave
        ' When the group text is blank, the product checklist is refilled with an empty group
        ' value instead of the group's EditValue.
        If CMB_PRO_GROUP.Text.Trim.Length > 0 Then
            _COMN_CTRLS.SetItemCheckedCmbList(CHK_CMB_PRODCT, _CONN, CMB_PRO_GROUP.EditValue)
        Else
            _COMN_CTRLS.SetItemCheckedCmbList(CHK_CMB_PRODCT, _CONN, "")
        End If
    End Sub

    Private Sub SetDesignType()
        Dim query As String = ""
        Dim dbTable As New DataTable
        Try
            ' The checkbox selects the source table for the distinct design types: ctrans when
            ' checked, btrans otherwise.
            If CHK_CHALLAN.Checked Then
                query = "select ctrans.desg_type from ctrans " &
                        "where ctrans.desg_type<>'' " &
                        "group by ctrans.desg_type order by lpad(ctrans.desg_type,20,'0');"

            Else
                query = "select btrans.desg_type from btrans " &
                        "where btrans.desg_type<>'' " &
                        "group by btrans.desg_type order by lpad(btrans.desg_type,20,'0');"

            End If
            dbTable = _COMN_FUNC.GetData(query, _CONN, False)
            ' If the query returns no rows, the combo keeps whatever items it already had.
            If dbTable.Rows.Count > 0 Then
                With CMB_DESG_TYPE
                    .Properties.BeginUpdate()
                    .Properties.Items.Clear()
                    For Each dRow As DataRow In dbTable.Rows
                        .Properties.Items.Add(dRow.Item("desg_type"), CStr(dRow.Item("desg_type")), CheckState.Unchecked, True)
                    Next

                    .Properties.EndUpdate()
                    .Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard

                    'style
                    .Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
                    .Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.SingleClick

                    ' The edit value then always mirrors the checked items, so reading EditValue
                    ' gives the current selection.
                    .Properties.SynchronizeEditValueWithCheckedItems = True
                    .Properties.IncrementalSearch = True
                    .Properties.DropDownRows = 25
                    .EnterMoveNextControl = True

                End With
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetDesignType]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(dbTable) Then
                dbTable.Dispose()
            End If
        End Try
    End Sub

    Private Sub CHK_CHALLAN_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_CHALLAN.CheckedChanged
        SetDesignType()
    End Sub
End Class
