' Builds the stock report table dtble_report for this form by merging source rows into one row per
' period for the GREY, MILL or FINISH module, taking piece or quantity columns according to
' CMB_STOCK_ON. BTN_LOAD_Click runs SetDataColumns and WriteOpeningData, then LoadReport(True) and
' LoadReport(False) in that order, and enables preview only if both succeed. GeneratePreview
' passes dtble_report and the shared companyid to a GARRETRA printer. Changing the stock type
' reloads opening stock and picks a report layout whose .repx file exists on disk.
Imports DevExpress.XtraEditors
Imports GARRETRA.Common.Enumerations

Partial Public Class XtraStock_Report
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Process Report Data for Stock"
    ''' <summary>
    ''' Finds the target row with IsStockPeriodExisted and, if one exists, overwrites its columns;
    ''' otherwise it adds a new row built from dataRow. In opening mode the lookup key is the
    ''' literal "OPENING STOCK" and one column is added to rather than replaced. Returns True unless
    ''' an exception occurs. A module other than the three shown matches no Case, writes nothing and
    ''' still returns True.
    ''' </summary>
    Private Function WritStockDataRow(ByVal dataRow As DataRow, ByVal StockModule As String, ByVal LoadOpening As Boolean) As Boolean
        Dim Flag As Boolean = False
        Dim importRw As DataRow
        Dim srchpd() As DataRow = Nothing
        Try
            Select Case StockModule
                Case "GREY"
                    If LoadOpening = True Then
                        ' The key ignores dataRow's own period, so every opening row for this
                        ' module lands on the same report row.
                        srchpd = IsStockPeriodExisted("OPENING STOCK")
                    Else
                        srchpd = IsStockPeriodExisted(dataRow("stock_period"))
                    End If
                    ' If IsStockPeriodExisted caught an error it returns Nothing, so .Length
                    ' throws here and the outer Catch makes the function return False.
                    If srchpd.Length > 0 Then
                        ' Index 0 reads the *_pcs columns and index 1 the *_qty columns. Any other
                        ' index, including -1 when nothing is selected, zeroes the figures. Only
                        ' the first matching row, srchpd(0), is changed.
                        Select Case CMB_STOCK_ON.SelectedIndex
                            Case 0
                                'UPDATE
                                If LoadOpening = True Then
                                    srchpd(0)("MONTH_HEAD") = "OPENING STOCK"
                                    ' Opening amounts add up across calls. For example, an
                                    ' existing GREY_INWARD of 40 plus an incoming inward_pcs of 15
                                    ' gives 55.
                                    srchpd(0)("GREY_INWARD") = Val(dataRow("inward_pcs")) + Val(srchpd(0)("GREY_INWARD"))
                                Else
                                    srchpd(0)("MONTH_HEAD") = dataRow("month_head")
                                    srchpd(0)("GREY_INWARD") = dataRow("inward_pcs")
                                End If
                                ' Outward and return are replaced, not added, even in opening
                                ' mode, so the last opening row written wins for these two
                                ' columns.
                                srchpd(0)("GREY_OUTWARD") = dataRow("outward_pcs")
                                srchpd(0)("GREY_RETURN") = dataRow("goods_return_pcs")
                            Case 1
                                'UPDATE
                                If LoadOpening = True Then
                                    srchpd(0)("MONTH_HEAD") = "OPENING STOCK"
                                    srchpd(0)("GREY_INWARD") = Val(dataRow("inward_qty")) + Val(srchpd(0)("GREY_INWARD"))
                                Else
                                    srchpd(0)("MONTH_HEAD") = dataRow("month_head")
                                    srchpd(0)("GREY_INWARD") = dataRow("inward_qty")
                                End If
                                srchpd(0)("GREY_OUTWARD") = dataRow("outward_qty")
                                srchpd(0)("GREY_RETURN") = dataRow("goods_return_qty")
                            ' This branch also relabels MONTH_HEAD as "OPENING STOCK" when
                            ' LoadOpening is False.
                            Case Else
                                'UPDATE
                                srchpd(0)("MONTH_HEAD") = "OPENING STOCK"
                                srchpd(0)("GREY_INWARD") = 0
                                srchpd(0)("GREY_OUTWARD") = 0
                                srchpd(0)("GREY_RETURN") = 0
                        End Select
                        ' Commits pending changes on every row of dtble_report, so row states no
                        ' longer show which rows were edited.
                        dtble_report.AcceptChanges()
                    Else
                        ' PERIOD comes from stock_period even in opening mode, so a later "OPENING
                        ' STOCK" lookup finds this row only if stock_period holds that same text.
                        importRw = dtble_report.NewRow
                        importRw("UNIQ_ID") = dataRow("stock_period_uniq")
                        importRw("MONTH_HEAD") = dataRow("month_head")
                        importRw("STOCK_ON") = dataRow("stock_on")
                        importRw("REP_PERIOD") = dataRow("rep_period")
                        importRw("PERIOD") = dataRow("stock_period")
                        Select Case CMB_STOCK_ON.SelectedIndex
                            Case 0
                                'ADD ROW
                                importRw("GREY_INWARD") = dataRow("inward_pcs")
                                importRw("GREY_OUTWARD") = dataRow("outward_pcs")
                                importRw("GREY_RETURN") = dataRow("goods_return_pcs")
                            Case 1
                                'ADD ROW
                                importRw("GREY_INWARD") = dataRow("inward_qty")
                                importRw("GREY_OUTWARD") = dataRow("outward_qty")
                                importRw("GREY_RETURN") = dataRow("goods_return_qty")
                            ' Same fallback as the update path: all three figures are 0.
                            Case Else
                                importRw("GREY_INWARD") = 0
                                importRw("GREY_OUTWARD") = 0
                                importRw("GREY_RETURN") = 0
                        End Select
                        dtble_report.Rows.Add(importRw)
                    End If
                ' Same as GREY except that opening mode adds to MILL_OUTWARD instead of the inward
                ' column.
                Case "MILL"
                    If LoadOpening = True Then
                        srchpd = IsStockPeriodExisted("OPENING STOCK")
                    Else
                        srchpd = IsStockPeriodExisted(dataRow("stock_period"))
                    End If
                    If srchpd.Length > 0 Then
                        Select Case CMB_STOCK_ON.SelectedIndex
                            Case 0
                                'UPDATE
                                If LoadOpening = True Then
                                    srchpd(0)("MONTH_HEAD") = "OPENING STOCK"
                                    srchpd(0)("MILL_OUTWARD") = Val(dataRow("outward_pcs")) + Val(srchpd(0)("MILL_OUTWARD"))
                                Else
                                    srchpd(0)("MONTH_HEAD") = dataRow("month_head")
                                    srchpd(0)("MILL_OUTWARD") = dataRow("outward_pcs")
                                End If
                                srchpd(0)("MILL_INWARD") = dataRow("inward_pcs")
                                ' In pieces mode shortage is always written as 0, because only the
                                ' quantity branch reads dataRow("shortage").
                                srchpd(0)("MILL_SHORTAGE") = 0
                            Case 1
                                'UPDATE
                                If LoadOpening = True Then
                                    srchpd(0)("MONTH_HEAD") = "OPENING STOCK"
                                    srchpd(0)("MILL_OUTWARD") = Val(dataRow("outward_qty")) + Val(srchpd(0)("MILL_OUTWARD"))
                                Else
                                    srchpd(0)("MONTH_HEAD") = dataRow("month_head")
                                    srchpd(0)("MILL_OUTWARD") = dataRow("outward_qty")
                                End If
                                srchpd(0)("MILL_INWARD") = dataRow("inward_qty")
                                srchpd(0)("MILL_SHORTAGE") = dataRow("shortage")
                            Case Else
                                'UPDATE
                                srchpd(0)("MONTH_HEAD") = "OPENING STOCK"
                                srchpd(0)("MILL_OUTWARD") = 0
                                srchpd(0)("MILL_INWARD") = 0
                                srchpd(0)("MILL_SHORTAGE") = 0
                        End Select
                        ' As in the GREY branch, this commits all pending row changes in the
                        ' table.
                        dtble_report.AcceptChanges()
                    Else
                        importRw = dtble_report.NewRow
                        importRw("UNIQ_ID") = dataRow("stock_period_uniq")
                        importRw("MONTH_HEAD") = dataRow("month_head")
                        importRw("STOCK_ON") = dataRow("stock_on")
                        importRw("REP_PERIOD") = dataRow("rep_period")
                        importRw("PERIOD") = dataRow("stock_period")
                        Select Case CMB_STOCK_ON.SelectedIndex
                            Case 0
                                'ADD ROW
                                importRw("MILL_OUTWARD") = dataRow("outward_pcs")
                                importRw("MILL_INWARD") = dataRow("inward_pcs")
                                importRw("MILL_SHORTAGE") = 0
                            Case 1
                                'ADD ROW
                                importRw("MILL_OUTWARD") = dataRow("outward_qty")
                                importRw("MILL_INWARD") = dataRow("inward_qty")
                                importRw("MILL_SHORTAGE") = dataRow("shortage")
                            Case Else
                                importRw("MILL_OUTWARD") = 0
                                importRw("MILL_INWARD") = 0
                                importRw("MILL_SHORTAGE") = 0
                        End Select
                        dtble_report.Rows.Add(importRw)
                    End If
                ' Same as GREY, but with the FINISH_ columns.
                Case "FINISH"
                    If LoadOpening = True Then
                        srchpd = IsStockPeriodExisted("OPENING STOCK")
                    Else
                        srchpd = IsStockPeriodExisted(dataRow("stock_period"))
                    End If
                    If srchpd.Length > 0 Then
                        Select Case CMB_STOCK_ON.SelectedIndex
                            Case 0
                                'UPDATE
                                If LoadOpening = True Then
                                    srchpd(0)("MONTH_HEAD") = "OPENING STOCK"
                                    srchpd(0)("FINISH_INWARD") = Val(dataRow("inward_pcs")) + Val(srchpd(0)("FINISH_INWARD"))
                                Else
                                    srchpd(0)("MONTH_HEAD") = dataRow("month_head")
                                    srchpd(0)("FINISH_INWARD") = dataRow("inward_pcs")
                                End If
                                srchpd(0)("FINISH_OUTWARD") = dataRow("outward_pcs")
                                srchpd(0)("FINISH_RETURN") = dataRow("goods_return_pcs")
                            Case 1
                                'UPDATE
                                If LoadOpening = True Then
                                    srchpd(0)("MONTH_HEAD") = "OPENING STOCK"
                                    srchpd(0)("FINISH_INWARD") = Val(dataRow("inward_qty")) + Val(srchpd(0)("FINISH_INWARD"))
                                Else
                                    srchpd(0)("MONTH_HEAD") = dataRow("month_head")
                                    srchpd(0)("FINISH_INWARD") = dataRow("inward_qty")
                                End If
                                srchpd(0)("FINISH_OUTWARD") = dataRow("outward_qty")
                                srchpd(0)("FINISH_RETURN") = dataRow("goods_return_qty")
                            Case Else
                                'UPDATE
                                srchpd(0)("MONTH_HEAD") = "OPENING STOCK"
                                srchpd(0)("FINISH_INWARD") = 0
                                srchpd(0)("FINISH_OUTWARD") = 0
                                srchpd(0)("FINISH_RETURN") = 0
                        End Select
                        dtble_report.AcceptChanges()
                    Else
                        importRw = dtble_report.NewRow
                        importRw("UNIQ_ID") = dataRow("stock_period_uniq")
                        importRw("MONTH_HEAD") = dataRow("month_head")
                        importRw("STOCK_ON") = dataRow("stock_on")
                        importRw("REP_PERIOD") = dataRow("rep_period")
                        importRw("PERIOD") = dataRow("stock_period")
                        Select Case CMB_STOCK_ON.SelectedIndex
                            Case 0
                                'ADD ROW
                                importRw("FINISH_INWARD") = dataRow("inward_pcs")
                                importRw("FINISH_OUTWARD") = dataRow("outward_pcs")
                                importRw("FINISH_RETURN") = dataRow("goods_return_pcs")
                            Case 1
                                'ADD ROW
                                importRw("FINISH_INWARD") = dataRow("inward_qty")
                                importRw("FINISH_OUTWARD") = dataRow("outward_qty")
                                importRw("FINISH_RETURN") = dataRow("goods_return_qty")
                            Case Else
                                importRw("FINISH_INWARD") = 0
                                importRw("FINISH_OUTWARD") = 0
                                importRw("FINISH_RETURN") = 0
                        End Select
                        dtble_report.Rows.Add(importRw)
                    End If
            End Select
            ' Also reached when StockModule matched no case.
            Flag = True
        Catch ex As Exception
            Flag = False
            ' Shows the error and leaves Flag False so the caller sees the failure.
            XtraMessageBox.Show("[WritStockDataRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            importRw = Nothing
            srchpd = Nothing
        End Try

        Return Flag
    End Function

    ''' <summary>
    ''' Doubling single quotes keeps the value a valid quoted literal in the DataTable.Select
    ''' filter. For example, Q1'X becomes PERIOD='Q1''X'. Returns the matching rows, an empty array
    ''' when none match, or Nothing if Select throws.
    ''' </summary>
    Private Function IsStockPeriodExisted(ByVal StockPeriod As String) As DataRow()
        Dim srch() As DataRow = Nothing
        Try
            srch = dtble_report.Select("PERIOD='" & Replace(StockPeriod, "'", "''") & "'")
        Catch ex As Exception
            ' The error is only shown, so the caller receives Nothing.
            XtraMessageBox.Show("[IsStockPeriodExisted]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return srch
    End Function

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Resolves companyid from the selected company name. The preview and settings screens read the
    ''' same companyid field, so it must be set before LoadOpeningStock runs.
    ''' </summary>
    Private Sub CMB_COMPANY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COMPANY.SelectedIndexChanged
        companyid = comn_func.GetCompanyID(CMB_COMPANY.Text, mysql_conn, "")
        LoadOpeningStock()
    End Sub

    ''' <summary>
    ''' The steps are order-dependent: columns are set before data is written, and the opening pass
    ''' LoadReport(True) runs before the period pass. If the first call fails, the second is skipped
    ''' and preview stays in its current state.
    ''' </summary>
    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        SetDataColumns()
        WriteOpeningData()
        If LoadReport(True) Then
            If LoadReport(False) Then
                BTN_PREVIEW.Enabled = True
                BTN_PREVIEW.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nothing happens unless tab index 0 is active. Errors are shown in a message box and the tab
    ''' does not change.
    ''' </summary>
    Private Sub GeneratePreview()
        Dim PRNT As GARRETRA.Printer.Printer = Nothing
        Try
            ' A preview is built only from tab index 0. On success the view moves to tab index 1
            ' and focus goes to GARRETRA_PREVIEW.
            If TAB_CTRL.SelectedTabPageIndex = 0 Then
                ' The printer gets the open connection and companyid, so a preview built before a
                ' company is chosen uses whatever companyid holds.
                PRNT = New GARRETRA.Printer.Printer(mysql_conn, PRINTMODEL.XTRA_STOCK_REPORT, 0, 0, companyid)
                PRNT.ReportEmailBody = " "
                PRNT.ReportEmailSubject = " "
                PRNT.ReportLayoutComboboxEdit = CMB_REP_LYOUT
                ' The layout name is taken from the combo text, which the stock-type handler sets
                ' to GREY, MILL, FINISH, ROWMATERIAL or empty.
                PRNT.ReportLayoutRepxFileName = CMB_REP_LYOUT.Text
                PRNT.ReportParamSelectedCompanies = companyid
                ' Passes the live table built by WritStockDataRow, so the preview shows whatever
                ' the last load produced.
                PRNT.ReportParamDataTable = dtble_report

                'Preview
                If PRNT.ReportPrint(MdiParent, PrintMethod.PRINT_PREVIEW, GARRETRA_PREVIEW, True, 1) Then
                    TAB_CTRL.SelectedTabPageIndex = 1
                    GARRETRA_PREVIEW.Focus()
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GeneratePreview]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Drops the local reference whether the preview succeeded or failed.
            PRNT = Nothing
        End Try
    End Sub

    Private Sub LNK_REP_SETTING_Click(sender As Object, e As EventArgs) Handles LNK_REP_SETTING.Click
        LoadReportSettings()
    End Sub
    ''' <summary>
    ''' Opens the settings form only from tab index 0, with the connected database name and the
    ''' current companyid.
    ''' </summary>
    Private Sub LoadReportSettings()
        If TAB_CTRL.SelectedTabPageIndex = 0 Then
            Dim REP_LY As New XtraStock_SetAccounts(services.GetConnectedDatabaseName)
            REP_LY.XShow(MdiParent, companyid)
        End If
    End Sub

    Private Sub LNK_SAVEOPNING_Click(sender As Object, e As EventArgs) Handles LNK_SAVEOPNING.Click
        SaveOpeningStock()
    End Sub

    Private Sub CMB_STOCK_TYPE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_STOCK_TYPE.SelectedIndexChanged
        ' Saving opening stock is allowed only when the stock type index is above 0, and
        ' LayoutControlGroup7 follows the same state.
        LNK_SAVEOPNING.Enabled = CMB_STOCK_TYPE.SelectedIndex > 0
        LayoutControlGroup7.Enabled = LNK_SAVEOPNING.Enabled
        LoadOpeningStock()

        'Set the template as per selection ======================================================
        Dim RepDir As String = My.Application.Info.DirectoryPath & "\Reports\STOCKREPORT\"
        ' Clearing first leaves the layout empty when no matching .repx file exists.
        CMB_REP_LYOUT.Text = ""
        ' Checks run in order and ignore case. For example, "Grey Stock" with grey.repx present
        ' gives GREY. If grey.repx is missing, the MILL check then needs "MILL" in the text, so
        ' that stock type ends with no layout. A text containing both GREY and MILL picks GREY.
        If CMB_STOCK_TYPE.Text.ToUpper.Contains("GREY") AndAlso IO.File.Exists(RepDir & "grey.repx") Then
            CMB_REP_LYOUT.Text = "GREY"
        ElseIf CMB_STOCK_TYPE.Text.ToUpper.Contains("MILL") AndAlso IO.File.Exists(RepDir & "mill.repx") Then
            CMB_REP_LYOUT.Text = "MILL"
        ElseIf CMB_STOCK_TYPE.Text.ToUpper.Contains("FINISH") AndAlso IO.File.Exists(RepDir & "finish.repx") Then
            CMB_REP_LYOUT.Text = "FINISH"
        ElseIf CMB_STOCK_TYPE.Text.ToUpper.Contains("ROW") AndAlso IO.File.Exists(RepDir & "rowmaterial.repx") Then
            CMB_REP_LYOUT.Text = "ROWMATERIAL"
        End If
    End Sub

#End Region

End Class
