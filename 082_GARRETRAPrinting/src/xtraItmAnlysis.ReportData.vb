' Builds the data table behind a monthly item analysis report and manages its report layouts.
' PropulatePendingReport takes the date range and sort choice from the form and the SQL filter
' from GetWhere, which quotes each checked value through ToSqlList, then fetches rows with
' GetData. It copies the company header into every row. LoadLayouts fills the layout combo from
' the .repx files on disk and preselects the stored default format, and the designer button calls
' it again after editing.
Imports DevExpress.Utils.MVVM
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting.Control
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Core.Config
Imports RaldaDor.Services

Partial Public Class xtraItmAnlysis
    Inherits XtraForm

    ''' <summary>
    ''' Returns dtMain even when a step fails: the error is shown and the table comes back with
    ''' whatever columns and rows were built before the failure.
    ''' </summary>
    Private Function PropulatePendingReport() As DataTable
        Dim dtMain As New DataTable("ITMALYSIS")
        Dim GetD As GetData = New GetData(_Services.GetDBPrefix)
        Dim dt As DataTable = New DataTable()
        Dim dtHeader As DataTable = New DataTable()
        Dim drNew As DataRow
        Dim strDate As String = mtbFrom.Text & " to " & mtbTo.Text
        Dim intSrlNo As Integer = 0
        Dim dtCompany As New DataTable
        Dim _SortStr As String = ""

        Try
            ' PRMKEY numbers the rows 1, 2, 3 in the order they are added, since it is created
            ' before any other column and filled by the table itself.
            Dim dcPrmKey = dtMain.Columns.Add("PRMKEY", GetType(Integer))
            dcPrmKey.AutoIncrement = True
            dcPrmKey.AutoIncrementSeed = 1
            dcPrmKey.AutoIncrementStep = 1


            dtHeader = _Services.GetCompanyXReportHeader(cmbCompany.EditValue, _CONN, _COMPANYID)

            ' Sorting is NONE when the column text is NONE, blank, or typed but not one of the
            ' combo's items; otherwise, for example, column Qty with Descending becomes "Qty
            ' DESC".
            If cmbSortCols.Text.ToUpper = "NONE" Or cmbSortCols.Text.Trim.Length = 0 Or Not cmbSortCols.Properties.Items.Contains(cmbSortCols.Text) Then
                _SortStr = "NONE"
            Else
                If cmbSortType.Text.ToUpper = "ASCENDING" Then
                    _SortStr = cmbSortCols.Text & " ASC"
                Else
                    _SortStr = cmbSortCols.Text & " DESC"
                End If
            End If

            ' A date parse failure inside GetWhere is raised here and handled by this method's
            ' Catch, because GetWhere parses the dates before its own Try.
            dt = GetD.GetItemMonlyAnlysis(_CONN, GetWhere(), strDate, _SortStr, chkMove.Checked)

            ' Header columns come first and data columns follow; a name that appears in both makes
            ' Columns.Add throw, and the method then returns the table without rows.
            For Each dc As DataColumn In dtHeader.Columns
                dtMain.Columns.Add(dc.ColumnName, dc.DataType).DefaultValue = ""
            Next
            For Each dc As DataColumn In dt.Columns
                dtMain.Columns.Add(dc.ColumnName, dc.DataType)
            Next

            For Each dr As DataRow In dt.Rows
                drNew = dtMain.NewRow

                ' The first header row is copied into every data row, so when any data rows exist
                ' the header must have at least one row.
                For Each dc As DataColumn In dtHeader.Columns
                    drNew.Item(dc.ColumnName) = dtHeader.Rows(0).Item(dc.ColumnName)
                Next
                For Each dc As DataColumn In dt.Columns
                    drNew.Item(dc.ColumnName) = dr.Item(dc.ColumnName)
                Next
                dtMain.Rows.Add(drNew)
            Next

        Catch ex As Exception
            XtraMessageBox.Show("[PropulatePendingReport]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            drNew = Nothing
            dtCompany.Dispose()
            dtHeader.Dispose()
            dt.Dispose()
            GetD.Dispose()
        End Try
        Return dtMain
    End Function
    ''' <summary>
    ''' Numeric types give 0, Date types give Nothing, and any other type gives an empty string; the
    ''' choice rests on the first three letters of the type name, such as INT for Int32.
    ''' </summary>
    Private Function GetDefaultValue(pCol As DataColumn) As Object
        Dim mRetObj As Object = Nothing
        Dim sDef As String = ""

        Try
            Select Case Microsoft.VisualBasic.Left(pCol.DataType.Name, 3).ToUpper
                Case "INT", "DOU", "DEC", "UIN"
                    mRetObj = 0
                Case "DAT"
                Case Else
                    mRetObj = ""
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[GetDefaultValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return mRetObj
    End Function

    Private Function GetWhere() As String
        ' The date range always applies; each optional filter below is added only when its combo
        ' has a non-empty value.
        Dim strWhere As String = " AND (BILLMASTER.BillDate BETWEEN '" & Date.Parse(mtbFrom.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(mtbTo.Text).ToString("yyyy/MM/dd") & "') "
        Try
            If Convert.ToString(cmbchkAccount.EditValue).Trim.Length > 0 Then
                strWhere = strWhere & " AND (BILLMASTER.mnuAcTransID IN (" & ToSqlList(cmbchkAccount) & ")) "
            End If
            If Convert.ToString(cmbchkParty.EditValue).Trim.Length > 0 Then
                strWhere = strWhere & " AND (BILLMASTER.AcTrnasID IN (" & ToSqlList(cmbchkParty) & ")) "
            End If
            If Convert.ToString(cmbchkAgent.EditValue).Trim.Length > 0 Then
                strWhere = strWhere & " AND (BILLMASTER.BrokerCode IN (" & ToSqlList(cmbchkAgent) & ")) "
            End If
            If Convert.ToString(cmbCompany.EditValue).Trim.Length > 0 Then
                strWhere = strWhere & " AND (BILLMASTER.CoID IN (" & ToSqlList(cmbCompany) & ")) "
            End If

        Catch ex As Exception
            ' On failure the whole filter, including the date range, is dropped and an empty
            ' string is returned.
            strWhere = ""
            XtraMessageBox.Show("[PrintCall]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return strWhere
    End Function
    ''' <summary>
    ''' Joins the checked values of a combo into a comma-separated SQL list, for example "12, -3.5,
    ''' abc" becomes 12,-3.5,'abc'.
    ''' </summary>
    Private Function ToSqlList(pCombo As CheckedComboBoxEdit) As String
        Dim parts As New List(Of String)
        For Each sPart As String In pCombo.EditValue.ToString.Split(pCombo.Properties.SeparatorChar)
            Dim sItem As String = sPart.Trim
            If sItem.Length = 0 Then Continue For
            Dim dNum As Decimal
            ' Plain numbers in invariant format, with an optional sign and decimal point, are
            ' passed through unquoted.
            If Decimal.TryParse(sItem, Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.InvariantCulture, dNum) Then
                parts.Add(sItem)
            ElseIf sItem.Length >= 2 AndAlso sItem.StartsWith("'") AndAlso sItem.EndsWith("'") AndAlso sItem.IndexOf("'"c, 1) = sItem.Length - 1 AndAlso sItem.IndexOf("\"c) < 0 Then
                parts.Add(sItem)
            Else
                ' Anything else is quoted after backslashes are doubled and quotes are doubled, so
                ' A'B becomes 'A''B'.
                parts.Add("'" & sItem.Replace("\", "\\").Replace("'", "''") & "'")
            End If
        Next
        Return String.Join(",", parts)
    End Function
    Private Sub bbCngLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbCngLayout.ItemClick
        Try
            ' After the designer closes, the report document is rebuilt and the layout list is
            ' reloaded so that newly saved layout files appear.
            _xtraItmAnlysisrepo.ShowDesignerDialog()
            _xtraItmAnlysisrepo.CreateDocument(True)
            LoadLayouts()
        Catch ex As Exception
            XtraMessageBox.Show("[Change Layout]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmbchkAccount_Enter(sender As Object, e As EventArgs) Handles cmbchkParty.Enter, cmbchkAgent.Enter, cmbCompany.Enter, cmbchkAccount.Enter
        ' Alt+Down opens the dropdown of the focused combo whenever one of these four combos gets
        ' focus or a key is typed in it.
        SendKeys.Send("%{DOWN}")
    End Sub
    Private Sub cmbchkAccount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbchkParty.KeyPress, cmbchkAgent.KeyPress, cmbCompany.KeyPress, cmbchkAccount.KeyPress
        SendKeys.Send("%{DOWN}")
    End Sub

    Private Sub LoadLayouts(Optional pOptIndex As PRINTOPTION = PRINTOPTION.None)
        Dim sLayoutName As String = ""
        Dim DirInfo As IO.DirectoryInfo
        Dim items As DevExpress.XtraEditors.Controls.ComboBoxItemCollection = cmbLayout.Properties.Items
        Try
            With cmbLayout
                items.BeginUpdate()
                ' The blank first item is what SelectedIndex 0 picks when no default layout
                ' matches.
                items.Clear() : items.Add("")
                sLayoutName = My.Application.Info.DirectoryPath & "\Reports\ITMALYSIS"
                DirInfo = New IO.DirectoryInfo(sLayoutName)
                If DirInfo.Exists = True Then
                    Dim FilesInfo() As IO.FileInfo = DirInfo.GetFiles("*.repx", IO.SearchOption.TopDirectoryOnly)
                    If FilesInfo.Length > 0 Then
                        For i As Integer = 0 To FilesInfo.Length - 1
                            ' Each .repx file becomes an upper-case layout name with the extension
                            ' removed.
                            items.Add(FilesInfo(i).Name.Replace(".repx", "").ToUpper)
                        Next
                    End If
                Else
                    ' When the layout folder is missing it is created, and the list keeps only the
                    ' blank item.
                    DirInfo.Create()
                End If

                ' Only the first ';'-separated part of the stored default print format is used as
                ' the layout name.
                Dim arrDefaultPrntFrmt As String() = _COMNFUNC.GetDefaultPrintFormat(PrintWindow.Item_Monthly_Ananlysis, _COMPANYID, _CONN, "WIN", -1, True).Split(";")
                If arrDefaultPrntFrmt(0).Trim.Length > 0 Then
                    If items.Contains(arrDefaultPrntFrmt(0)) = True Then
                        .Text = arrDefaultPrntFrmt(0)
                    Else
                        .SelectedIndex = 0
                    End If
                Else
                    .SelectedIndex = 0
                End If

            End With

        Catch ex As Exception
            MessageBox.Show("[LoadLayouts]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' EndUpdate sits in Finally so it always pairs with BeginUpdate, even when reading the
            ' folder or the default format fails.
            items.EndUpdate()
            DirInfo = Nothing
        End Try
    End Sub

End Class
