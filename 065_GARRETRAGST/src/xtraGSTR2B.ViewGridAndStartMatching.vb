' Shows a comparison table in a DevExpress grid, lets the user pick one Excel workbook, and runs a
' matching pass over a purchase-side DataTable. SetViewGrid binds whatever DataTable it is given
' to GrdCtrlView. It then sets captions, number formats, colours and visibility for known column
' names, groups the rows by month and then GSTIN, and adds group and footer totals. StartMatching
' sends every row of dtble_PR, with one tax period, to MatchData, and then builds the result
' through PopulateSummaryGridData. A progress overlay stays up during that work. Each method
' catches its own exceptions and reports them in a message box titled with the method name.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid

Partial Public Class xtraGSTR2B
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Rebuilds the grid from scratch on every call. Later steps look up mnthno, gstin, doc_no, the
    ''' amount columns and the b2 columns by name, so d must contain all of them. If one is missing,
    ''' the exception goes to the Catch and the remaining setup, including the summaries and the
    ''' expand step, is skipped.
    ''' </summary>
    Private Sub SetViewGrid(d As DataTable, matchHeader As String)
        Try

            ' Setting DataSource to Nothing and clearing Columns before rebinding makes the grid
            ' regenerate its columns from d's schema. Captions, formats or visibility left from an
            ' earlier table therefore do not carry over.
            GrdCtrlView.DataSource = Nothing
            GrdCtrlView.BeginUpdate()
            ' GroupSummary.Add below appends items, so without this clear each call would stack
            ' another set of eight group totals.
            GridViewView.GroupSummary.Clear()
            GridViewView.Columns.Clear()
            GrdCtrlView.DataSource = d
            GrdCtrlView.EndUpdate()

            ' matchHeader must not be Nothing, because calling ToUpper on Nothing throws and the
            ' grid setup stops in the Catch.
            LblMatchHeader.Text = matchHeader.ToUpper
            ' Names are compared in lower case, but the column is looked up with the original
            ' name, so "GSTIN" and "gstin" both match. Columns not listed keep their default
            ' caption and stay visible.
            For Each dc As DataColumn In d.Columns
                Select Case dc.ColumnName.ToLower()
                    Case "gstin"
                        GridViewView.Columns(dc.ColumnName).Caption = "GSTIN"
                    Case "lname"
                        GridViewView.Columns(dc.ColumnName).Caption = "LEGAL NAME"
                    Case "doc_no"
                        GridViewView.Columns(dc.ColumnName).Caption = "INV.NO"
                    Case "doc_dt"
                        GridViewView.Columns(dc.ColumnName).Caption = "DATE"
                    Case "taxbleval"
                        GridViewView.Columns(dc.ColumnName).Caption = "VALUE"
                        ' The f2 format shows two decimals, so a stored 1234.5 displays as
                        ' 1234.50. The same format is used for every amount column.
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatType =
                            DevExpress.Utils.FormatType.Numeric
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatString = "{0:f2}"
                    Case "igst"
                        GridViewView.Columns(dc.ColumnName).Caption = "IGST"
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatType =
                            DevExpress.Utils.FormatType.Numeric
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatString = "{0:f2}"
                    Case "cgst"
                        GridViewView.Columns(dc.ColumnName).Caption = "CGST"
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatType =
                            DevExpress.Utils.FormatType.Numeric
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatString = "{0:f2}"
                    Case "sgst"
                        GridViewView.Columns(dc.ColumnName).Caption = "SGST"
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatType =
                            DevExpress.Utils.FormatType.Numeric
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatString = "{0:f2}"
                    Case "cess"
                        GridViewView.Columns(dc.ColumnName).Caption = "CESS"
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatType =
                            DevExpress.Utils.FormatType.Numeric
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatString = "{0:f2}"
                    Case "taxval"
                        GridViewView.Columns(dc.ColumnName).Caption = "GST"
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatType =
                            DevExpress.Utils.FormatType.Numeric
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatString = "{0:f2}"
                    ' DodgerBlue text sets the b2 columns apart from the neighbouring columns that
                    ' have no b2 prefix.
                    Case "b2doc_no"
                        GridViewView.Columns(dc.ColumnName).Caption = "2B INV.NO"
                        GridViewView.Columns(dc.ColumnName).AppearanceCell.ForeColor =
                            System.Drawing.Color.DodgerBlue
                    Case "b2doc_dt"
                        GridViewView.Columns(dc.ColumnName).Caption = "2B DATE"
                        GridViewView.Columns(dc.ColumnName).AppearanceCell.ForeColor =
                            System.Drawing.Color.DodgerBlue
                    Case "b2taxbleval"
                        GridViewView.Columns(dc.ColumnName).Caption = "2B VALUE"
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatType =
                            DevExpress.Utils.FormatType.Numeric
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatString = "{0:f2}"
                        GridViewView.Columns(dc.ColumnName).AppearanceCell.ForeColor =
                            System.Drawing.Color.DodgerBlue
                    Case "b2taxval"
                        GridViewView.Columns(dc.ColumnName).Caption = "2B GST"
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatType =
                            DevExpress.Utils.FormatType.Numeric
                        GridViewView.Columns(dc.ColumnName).DisplayFormat.FormatString = "{0:f2}"
                        GridViewView.Columns(dc.ColumnName).AppearanceCell.ForeColor =
                            System.Drawing.Color.DodgerBlue
                    Case "mnthno"
                        GridViewView.Columns(dc.ColumnName).Caption = "MONTH"
                    ' Hidden columns stay in the bound table, so code that reads row values can
                    ' still use them.
                    Case "db", "doc_type", "menutype", "mnth", "trnasid", "fdate", "coid", "co_gstin",
                         "b2_dt", "id", "flg", "taxperiod", "sheet"
                        GridViewView.Columns(dc.ColumnName).Visible = False
                End Select
            Next

            ' Index 0 makes month the outer group and index 1 nests GSTIN groups inside each
            ' month.
            GridViewView.Columns("mnthno").GroupIndex = 0
            GridViewView.Columns("gstin").GroupIndex = 1

            ''CalCulate GridSummary row

            Dim gsiTaxbleVal As New GridGroupSummaryItem()
            gsiTaxbleVal.FieldName = "taxbleval"
            gsiTaxbleVal.SummaryType = DevExpress.Data.SummaryItemType.Sum
            gsiTaxbleVal.DisplayFormat = "{0:f2}"
            gsiTaxbleVal.ShowInGroupColumnFooter = GridViewView.Columns("taxbleval")
            GridViewView.GroupSummary.Add(gsiTaxbleVal)

            Dim gsiIGST As New GridGroupSummaryItem()
            gsiIGST.FieldName = "igst"
            gsiIGST.SummaryType = DevExpress.Data.SummaryItemType.Sum
            gsiIGST.DisplayFormat = "{0:f2}"
            gsiIGST.ShowInGroupColumnFooter = GridViewView.Columns("igst")
            GridViewView.GroupSummary.Add(gsiIGST)

            Dim gsiCGST As New GridGroupSummaryItem()
            gsiCGST.FieldName = "cgst"
            gsiCGST.SummaryType = DevExpress.Data.SummaryItemType.Sum
            gsiCGST.DisplayFormat = "{0:f2}"
            gsiCGST.ShowInGroupColumnFooter = GridViewView.Columns("cgst")
            GridViewView.GroupSummary.Add(gsiCGST)

            Dim gsiSGST As New GridGroupSummaryItem()
            gsiSGST.FieldName = "sgst"
            gsiSGST.SummaryType = DevExpress.Data.SummaryItemType.Sum
            gsiSGST.DisplayFormat = "{0:f2}"
            gsiSGST.ShowInGroupColumnFooter = GridViewView.Columns("sgst")
            GridViewView.GroupSummary.Add(gsiSGST)

            Dim gsiCess As New GridGroupSummaryItem()
            gsiCess.FieldName = "cess"
            gsiCess.SummaryType = DevExpress.Data.SummaryItemType.Sum
            gsiCess.DisplayFormat = "{0:f2}"
            gsiCess.ShowInGroupColumnFooter = GridViewView.Columns("cess")
            GridViewView.GroupSummary.Add(gsiCess)

            Dim gsiTaxVal As New GridGroupSummaryItem()
            gsiTaxVal.FieldName = "taxval"
            gsiTaxVal.SummaryType = DevExpress.Data.SummaryItemType.Sum
            gsiTaxVal.DisplayFormat = "{0:f2}"
            gsiTaxVal.ShowInGroupColumnFooter = GridViewView.Columns("taxval")
            GridViewView.GroupSummary.Add(gsiTaxVal)

            Dim gsiB2TaxbleVal As New GridGroupSummaryItem()
            gsiB2TaxbleVal.FieldName = "b2taxbleval"
            gsiB2TaxbleVal.SummaryType = DevExpress.Data.SummaryItemType.Sum
            gsiB2TaxbleVal.DisplayFormat = "{0:f2}"
            gsiB2TaxbleVal.ShowInGroupColumnFooter = GridViewView.Columns("b2taxbleval")
            GridViewView.GroupSummary.Add(gsiB2TaxbleVal)

            Dim gsiB2TaxVal As New GridGroupSummaryItem()
            gsiB2TaxVal.FieldName = "b2taxval"
            gsiB2TaxVal.SummaryType = DevExpress.Data.SummaryItemType.Sum
            gsiB2TaxVal.DisplayFormat = "{0:f2}"
            gsiB2TaxVal.ShowInGroupColumnFooter = GridViewView.Columns("b2taxval")
            GridViewView.GroupSummary.Add(gsiB2TaxVal)

            ' Column summary items give totals across the whole view rather than per group. The
            ' doc_no and b2doc_no columns use Count, and the amount columns use Sum.
            GridViewView.Columns("doc_no").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
            GridViewView.Columns("doc_no").SummaryItem.DisplayFormat = "Count={0}"
            GridViewView.Columns("taxbleval").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            GridViewView.Columns("taxbleval").SummaryItem.DisplayFormat = "{0:f2}"
            GridViewView.Columns("igst").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            GridViewView.Columns("igst").SummaryItem.DisplayFormat = "{0:f2}"
            GridViewView.Columns("cgst").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            GridViewView.Columns("cgst").SummaryItem.DisplayFormat = "{0:f2}"
            GridViewView.Columns("sgst").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            GridViewView.Columns("sgst").SummaryItem.DisplayFormat = "{0:f2}"
            GridViewView.Columns("cess").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            GridViewView.Columns("cess").SummaryItem.DisplayFormat = "{0:f2}"
            GridViewView.Columns("taxval").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            GridViewView.Columns("taxval").SummaryItem.DisplayFormat = "{0:f2}"

            ' The b2 side gets its own count and sums, so the two sides' totals sit side by side
            ' in the footer.
            GridViewView.Columns("b2doc_no").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
            GridViewView.Columns("b2doc_no").SummaryItem.DisplayFormat = "Count={0}"
            GridViewView.Columns("b2taxbleval").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            GridViewView.Columns("b2taxbleval").SummaryItem.DisplayFormat = "{0:f2}"
            GridViewView.Columns("b2taxval").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            GridViewView.Columns("b2taxval").SummaryItem.DisplayFormat = "{0:f2}"

            ' Best-fit runs after captions and formats are set, so the column widths allow for the
            ' final header text and the two-decimal values.
            GridViewView.BestFitColumns(True)
            ' All groups start expanded, so the two link labels are set to offer "Collapse" to
            ' match that state.
            GridViewView.ExpandAllGroups()
            HLinkExpMonth.Text = "Collapse Month"
            HLinkExpGSTIN.Text = "Collapse GSTIN"
        Catch ex As Exception
            ' The error is shown and not rethrown, so the caller carries on with the grid in
            ' whatever state it reached.
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetViewGrid]" & vbCrLf & ex.Message, My.Application.Info.Title,
                                     Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the chosen .xlsx path. It returns an empty string if the user cancels or if opening
    ''' the dialog throws.
    ''' </summary>
    Private Function ShowOpenFileDialog() As String
        ShowOpenFileDialog = ""
        Try
            ' Using disposes the dialog once the path has been read.
            Using openFileDialog As XtraOpenFileDialog = New XtraOpenFileDialog()
                openFileDialog.DefaultViewMode = DevExpress.Dialogs.Core.View.ViewMode.Thumbnails
                openFileDialog.Filter = "Excel files (*.xlsx)|*.xlsx"
                ' Only one workbook can be chosen, so FileName holds the whole result.
                openFileDialog.Multiselect = False
                openFileDialog.RestoreDirectory = True

                If openFileDialog.ShowDialog() = DialogResult.OK Then
                    ' The month combo is reset to its first entry only when a file is actually
                    ' chosen. Cancelling leaves the current selection as it was.
                    CMB_MONTHS.SelectedIndex = 0
                    ShowOpenFileDialog = openFileDialog.FileName
                End If

            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ShowOpenFileDialog]" & vbCrLf & ex.Message, My.Application.Info.Title,
                                     Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when PopulateSummaryGridData returns True after every row has been
    ''' processed. It returns False if any step throws.
    ''' </summary>
    Private Function StartMatching(taxPeriod As String) As Boolean
        StartMatching = False

        ' progPanel starts as Nothing, so the Finally block still has a defined value to pass if
        ' ShowProgressPanel itself fails.
        Dim progPanel As DevExpress.XtraSplashScreen.IOverlaySplashScreenHandle = Nothing
        Try
            progPanel = comnFunc.ShowProgressPanel(Me)

            ' Rows are handled one at a time, in table order, with the same taxPeriod for each.
            For Each dr As DataRow In dtble_PR.Rows()
                MatchData(dr, taxPeriod)
                ' Processes pending window messages after each row, so the progress overlay and
                ' the form keep repainting during a long loop.
                System.Windows.Forms.Application.DoEvents()
            Next

            ' Summary data is built only after the loop ends, so it reflects the results for all
            ' rows.
            StartMatching = PopulateSummaryGridData(taxPeriod)
        Catch ex As Exception
            StartMatching = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[StartMatching]" & vbCrLf & ex.Message, My.Application.Info.Title,
                                     Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Finally
            ' Runs on success and on error, so the overlay never stays over the form after
            ' matching ends.
            comnFunc.CloseProgressPanel(progPanel)
        End Try
    End Function

End Class
