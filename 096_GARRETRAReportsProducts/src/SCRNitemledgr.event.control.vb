' Runs the item ledger report when Show is pressed: it loads company data and the query result,
' builds a data table, then sets up the grid columns and header rows. It then hands the grid,
' progress bar and grouping choices to _SETTINGS, which fills the entries. InitializeColumns
' depends on DTBLE_LEDGER, which btn_show_Click creates, fills and disposes around it. Column
' defaults are written to UserData only the first time a report has no saved settings.
Imports GARRETRA.Reports
Imports GARRETRA.Common
Partial Public Class itemledgrform


    Private Sub btn_show_Click(sender As Object, e As EventArgs) Handles btn_show.Click

        Dim l_Row As Integer = 0

        GetCompanyData()

        ' The grid is emptied before loading so rows from a previous run never mix with the new
        ' result.
        flx.Rows.Count = 0
        flx.Cols.Count = 0


        ' Navigation and Show stay disabled while loading so the report cannot be started again
        ' mid-run; both are re-enabled at the end whatever the outcome.
        navbar.Enabled = False
        btn_show.Enabled = False

        If GetData() Then

            ' A fresh table is created on each run; WriteDataTable fills it, and it is disposed
            ' once the grid has been populated.
            DTBLE_LEDGER = New DataTable

            ' Everything below runs only when both the query and the table build succeed;
            ' otherwise the grid stays empty.
            If WriteDataTable() = True Then

                Me.Cursor = Cursors.WaitCursor

                GROUP_1_COL = cmb_gp1.Text
                GROUP_2_COL = cmb_gp2.Text

                btn_print.Enabled = False

                InitializeColumns()

                SetComapnyHead(l_Row)
                SetReportColHeader(l_Row)

                _SETTINGS.Group1_Text = cmb_account.Text
                _SETTINGS.Group1_Value = txt_account.Text
                _SETTINGS.Group2_Text = cmb_gp1.Text
                _SETTINGS.Group3_Text = cmb_gp2.Text


                _SETTINGS.FlxGridReport = flx
                _SETTINGS.ProgressBarCtrl = pbar
                _SETTINGS.Summary = chk_colmnsumm.Checked
                _SETTINGS.DesimalFormat = COMPANY_DESIMALS_FORMAT
                ' The grouping captions, target grid, progress bar, summary flag and decimal
                ' format are set first because LoadEntries works from them.
                _SETTINGS.LoadEntries()

                chk_saveas.Checked = False
                txt_name.Text = _REP_NAME
                _SETTINGS.SetGrdColumns(FLX_PRO)
                _SETTINGS.FillPropertyData(FLX_PRO)
                hideContainerRight.Enabled = True

                cmb_con_fields.Text = cmb_con_fields.Tag

                btn_print.Enabled = True

                dp_property.Enabled = GetRepotLoaded()

                ' The table is only needed while the grid is being built, so it is released here.
                DTBLE_LEDGER.Dispose()
                Me.Cursor = Cursors.Default
            End If
        End If


        ' Runs on both the success and the failure path, so the form never stays locked.
        navbar.Enabled = True
        btn_show.Enabled = True
        flx.Focus()

    End Sub


    Private Sub InitializeColumns()

        Dim myColCounter As Integer = 0
        Dim colDESCR As String = ""
        Dim myDataTYpe As String = ""

        Try

            With flx

                .Rows.Count = 0
                ' One grid column per data table column, with no fixed columns, so grid index and
                ' table column index match.
                .Cols.Count = DTBLE_LEDGER.Columns.Count
                .Cols.Fixed = 0
                Using R = New GARRETRA.Reports.[interface].GetResultSet

                    '
                    '   GET REPORT COLUMN SETTING IF ANY
                    '

                    _SETTINGS.SettingsTable = R.GetReportSettings(_REP_FRM_ID, CONN)

                    ' Defaults are saved and applied only when no saved settings exist for this
                    ' report form; when settings exist, this method leaves column names and
                    ' UserData untouched.
                    If _SETTINGS.SettingsTable.Rows.Count = 0 Then

                        '
                        '   SAVE DEFAULT SETTINGS NOW
                        '
                        If _SETTINGS.SaveSettings(DTBLE_LEDGER, _REP_ID, _REP_FRM_ID, _REP_NAME) Then

                            For Each column As DataColumn In DTBLE_LEDGER.Columns

                                .Cols(myColCounter).Name = column.ColumnName
                                ' The UserData layout is name;caption;1;flag;type;index;width,
                                ' with flag 1 for Double and Decimal columns and 0 otherwise; for
                                ' example, a Decimal column NET_AMT at index 4 gives "NET_AMT;NET
                                ' AMT;1;1;Decimal;4;width".
                                Select Case Mid(column.DataType.Name.ToUpper, 1, 3)
                                    Case "DOU", "DEC"
                                        .Cols(myColCounter).UserData = column.ColumnName & ";" & column.ColumnName.Replace("_", " ") & ";1;1;" & column.DataType.Name & ";" & myColCounter.ToString & ";" & .Cols(myColCounter).Width.ToString
                                    Case Else
                                        .Cols(myColCounter).UserData = column.ColumnName & ";" & column.ColumnName.Replace("_", " ") & ";1;0;" & column.DataType.Name & ";" & myColCounter.ToString & ";" & .Cols(myColCounter).Width.ToString
                                End Select
                                ' Any column whose name contains an underscore starts hidden.
                                .Cols(myColCounter).Visible = Not column.ColumnName.Contains("_")
                                myColCounter = myColCounter + 1
                            Next

                        End If

                    End If
                End Using

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - InitializeColumns", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally

        End Try
    End Sub



End Class
